<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDocumentNotes
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDocumentNotes))
        Me.grpNotes = New DevExpress.XtraEditors.GroupControl()
        Me.pnlDocumentsNotes = New DevExpress.XtraEditors.PanelControl()
        Me.cmdNoteShow = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDocumentNotes = New DevExpress.XtraEditors.SimpleButton()
        Me.txtNotes = New DevExpress.XtraEditors.MemoEdit()
        CType(Me.grpNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNotes.SuspendLayout()
        CType(Me.pnlDocumentsNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocumentsNotes.SuspendLayout()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpNotes
        '
        Me.grpNotes.Appearance.Options.UseTextOptions = True
        Me.grpNotes.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.grpNotes.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grpNotes.AppearanceCaption.Font = CType(resources.GetObject("grpNotes.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpNotes.AppearanceCaption.Options.UseFont = True
        Me.grpNotes.Controls.Add(Me.pnlDocumentsNotes)
        Me.grpNotes.Controls.Add(Me.txtNotes)
        resources.ApplyResources(Me.grpNotes, "grpNotes")
        Me.grpNotes.Name = "grpNotes"
        '
        'pnlDocumentsNotes
        '
        resources.ApplyResources(Me.pnlDocumentsNotes, "pnlDocumentsNotes")
        Me.pnlDocumentsNotes.Appearance.BackColor = CType(resources.GetObject("pnlDocumentsNotes.Appearance.BackColor"), System.Drawing.Color)
        Me.pnlDocumentsNotes.Appearance.Options.UseBackColor = True
        Me.pnlDocumentsNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocumentsNotes.Controls.Add(Me.cmdNoteShow)
        Me.pnlDocumentsNotes.Controls.Add(Me.cmdDocumentNotes)
        Me.pnlDocumentsNotes.Name = "pnlDocumentsNotes"
        '
        'cmdNoteShow
        '
        Me.cmdNoteShow.AllowFocus = False
        Me.cmdNoteShow.Appearance.BackColor = CType(resources.GetObject("cmdNoteShow.Appearance.BackColor"), System.Drawing.Color)
        Me.cmdNoteShow.Appearance.Font = CType(resources.GetObject("cmdNoteShow.Appearance.Font"), System.Drawing.Font)
        Me.cmdNoteShow.Appearance.ForeColor = CType(resources.GetObject("cmdNoteShow.Appearance.ForeColor"), System.Drawing.Color)
        Me.cmdNoteShow.Appearance.Options.UseBackColor = True
        Me.cmdNoteShow.Appearance.Options.UseFont = True
        Me.cmdNoteShow.Appearance.Options.UseForeColor = True
        Me.cmdNoteShow.Appearance.Options.UseTextOptions = True
        Me.cmdNoteShow.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNoteShow.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdNoteShow.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdNoteShow.Image = CType(resources.GetObject("cmdNoteShow.Image"), System.Drawing.Image)
        Me.cmdNoteShow.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.cmdNoteShow, "cmdNoteShow")
        Me.cmdNoteShow.Name = "cmdNoteShow"
        '
        'cmdDocumentNotes
        '
        Me.cmdDocumentNotes.AllowFocus = False
        Me.cmdDocumentNotes.Appearance.BackColor = CType(resources.GetObject("cmdDocumentNotes.Appearance.BackColor"), System.Drawing.Color)
        Me.cmdDocumentNotes.Appearance.Font = CType(resources.GetObject("cmdDocumentNotes.Appearance.Font"), System.Drawing.Font)
        Me.cmdDocumentNotes.Appearance.ForeColor = CType(resources.GetObject("cmdDocumentNotes.Appearance.ForeColor"), System.Drawing.Color)
        Me.cmdDocumentNotes.Appearance.Options.UseBackColor = True
        Me.cmdDocumentNotes.Appearance.Options.UseFont = True
        Me.cmdDocumentNotes.Appearance.Options.UseForeColor = True
        Me.cmdDocumentNotes.Appearance.Options.UseTextOptions = True
        Me.cmdDocumentNotes.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDocumentNotes.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdDocumentNotes.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdDocumentNotes.Image = CType(resources.GetObject("cmdDocumentNotes.Image"), System.Drawing.Image)
        Me.cmdDocumentNotes.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.cmdDocumentNotes, "cmdDocumentNotes")
        Me.cmdDocumentNotes.Name = "cmdDocumentNotes"
        '
        'txtNotes
        '
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.Appearance.BackColor = CType(resources.GetObject("txtNotes.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.txtNotes.Properties.Appearance.ForeColor = CType(resources.GetObject("txtNotes.Properties.Appearance.ForeColor"), System.Drawing.Color)
        Me.txtNotes.Properties.Appearance.Options.UseBackColor = True
        Me.txtNotes.Properties.Appearance.Options.UseForeColor = True
        Me.txtNotes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtNotes.Properties.ReadOnly = True
        Me.txtNotes.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        '
        'ctlDocumentNotes
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.grpNotes)
        Me.Name = "ctlDocumentNotes"
        CType(Me.grpNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNotes.ResumeLayout(False)
        CType(Me.pnlDocumentsNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocumentsNotes.ResumeLayout(False)
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpNotes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlDocumentsNotes As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdNoteShow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDocumentNotes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtNotes As DevExpress.XtraEditors.MemoEdit

End Class
