Imports ZenriMex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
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
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Public WithEvents pbcFile As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.lblMsg = New System.Windows.Forms.Label
        Me.pbcFile = New DevExpress.XtraEditors.ProgressBarControl
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pbcFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(406, 28)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(6, 8)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(392, 16)
        Me.lblMsg.TabIndex = 5
        Me.lblMsg.Text = "Importing files:     "
        '
        'pbcFile
        '
        Me.pbcFile.Location = New System.Drawing.Point(6, 32)
        Me.pbcFile.Name = "pbcFile"
        Me.pbcFile.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.pbcFile.Properties.Appearance.Options.UseForeColor = True
        Me.pbcFile.Properties.EndColor = System.Drawing.Color.Blue
        Me.pbcFile.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pbcFile.Properties.ShowTitle = True
        Me.pbcFile.Properties.StartColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbcFile.Size = New System.Drawing.Size(392, 16)
        Me.pbcFile.TabIndex = 4
        Me.pbcFile.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'frmExport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(486, 61)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.pbcFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmExport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmExport"
        CType(Me.pbcFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
