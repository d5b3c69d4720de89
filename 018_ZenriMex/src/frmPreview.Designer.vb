<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreview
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
        Me.pnlDocView = New DevExpress.XtraEditors.PanelControl()
        Me.DvPDFViewer1 = New DVDevPDFViewer.PDFViewer()
        Me.DvDocViewer = New dvDocViewer.dvDocViewer()
        CType(Me.pnlDocView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocView.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDocView
        '
        Me.pnlDocView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocView.Controls.Add(Me.DvPDFViewer1)
        Me.pnlDocView.Controls.Add(Me.DvDocViewer)
        Me.pnlDocView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDocView.Location = New System.Drawing.Point(0, 0)
        Me.pnlDocView.Name = "pnlDocView"
        Me.pnlDocView.Padding = New System.Windows.Forms.Padding(0, 3, 1, 4)
        Me.pnlDocView.Size = New System.Drawing.Size(744, 514)
        Me.pnlDocView.TabIndex = 20
        '
        'DvPDFViewer1
        '
        Me.DvPDFViewer1.ConnectionString = ""
        Me.DvPDFViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DvPDFViewer1.DocumentLoadType = DVDevPDFViewer.PDFViewer.DocLoadType.Archive
        Me.DvPDFViewer1.FileID = Nothing
        Me.DvPDFViewer1.Location = New System.Drawing.Point(0, 3)
        Me.DvPDFViewer1.LookandFeel = Nothing
        Me.DvPDFViewer1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DvPDFViewer1.Name = "DvPDFViewer1"
        Me.DvPDFViewer1.ScaleFactor = 1.0R
        Me.DvPDFViewer1.ShowCaption = True
        Me.DvPDFViewer1.ShowDVCheckOutButton = False
        Me.DvPDFViewer1.ShowDVPrintButton = True
        Me.DvPDFViewer1.ShowDVSaveAsButton = True
        Me.DvPDFViewer1.ShowSplitButton = False
        Me.DvPDFViewer1.Size = New System.Drawing.Size(743, 507)
        Me.DvPDFViewer1.TabIndex = 1
        '
        'DvDocViewer
        '
        Me.DvDocViewer.Caption = "Document Preview"
        Me.DvDocViewer.ConnectionString = ""
        Me.DvDocViewer.DisableCheckOut = False
        Me.DvDocViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DvDocViewer.DocumentLoadType = DVCommon.ModMain.DocLoadType.Archive
        Me.DvDocViewer.FileID = Nothing
        Me.DvDocViewer.Location = New System.Drawing.Point(0, 3)
        Me.DvDocViewer.LookandFeel = Nothing
        Me.DvDocViewer.Margin = New System.Windows.Forms.Padding(4)
        Me.DvDocViewer.Name = "DvDocViewer"
        Me.DvDocViewer.ScaleFactor = 1.0R
        Me.DvDocViewer.ShowCaption = True
        Me.DvDocViewer.Size = New System.Drawing.Size(743, 507)
        Me.DvDocViewer.TabIndex = 0
        '
        'frmPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 514)
        Me.Controls.Add(Me.pnlDocView)
        Me.Name = "frmPreview"
        Me.Text = "Document Preview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.pnlDocView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlDocView As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DvPDFViewer1 As DVDevPDFViewer.PDFViewer
    Friend WithEvents DvDocViewer As dvDocViewer.dvDocViewer
End Class
