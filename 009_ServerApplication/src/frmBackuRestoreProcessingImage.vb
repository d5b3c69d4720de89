''' <summary>The small window shown while a backup or restore (type BACKUP or RESTORE) runs.</summary>
Public Class frmBackuRestoreProcessingImage
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(ByVal type As String)
        Dim lbl As New DevExpress.XtraEditors.LabelControl
        lbl.Text = If(type.ToUpper(Cl_En) = "RESTORE", "Restoring, please wait...", "Backing up, please wait...")
        lbl.Location = New Point(20, 25)
        lbl.Size = New Size(260, 20)
        Controls.Add(lbl)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(300, 70)
        Text = strDVTitleServer
    End Sub
End Class
