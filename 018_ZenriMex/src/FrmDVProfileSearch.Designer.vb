<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDVProfileSearch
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
        Me.DvProfileSearch1 = New DVProfileSearch.DVProfileSearch()
        Me.SuspendLayout
        '
        'DvProfileSearch1
        '
        Me.DvProfileSearch1.blnIsSpellCheckEnabled = false
        Me.DvProfileSearch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DvProfileSearch1.btncancel_visible = true
        Me.DvProfileSearch1.btnSearch_visible = true
        Me.DvProfileSearch1.ConString = Nothing
        Me.DvProfileSearch1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DvProfileSearch1.dsSaveSearch = Nothing
        Me.DvProfileSearch1.gdContentSearchDataSource = Nothing
        Me.DvProfileSearch1.gdProfileDataSource = Nothing
        Me.DvProfileSearch1.ImgFlag = Nothing
        Me.DvProfileSearch1.Location = New System.Drawing.Point(0, 0)
        Me.DvProfileSearch1.Name = "DvProfileSearch1"
        Me.DvProfileSearch1.Padding = New System.Windows.Forms.Padding(2)
        Me.DvProfileSearch1.ProfileID = Nothing
        Me.DvProfileSearch1.ProfileName = Nothing
        Me.DvProfileSearch1.ScaleFactor = 0.0R
        Me.DvProfileSearch1.ShowSaveRefined = true
        Me.DvProfileSearch1.Size = New System.Drawing.Size(508, 576)
        Me.DvProfileSearch1.StrUserID = Nothing
        Me.DvProfileSearch1.TabIndex = 0
        '
        'frmDVProfileSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 576)
        Me.Controls.Add(Me.DvProfileSearch1)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmDVProfileSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Profile Search"
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents DvProfileSearch1 As DVProfileSearch.DVProfileSearch
End Class
