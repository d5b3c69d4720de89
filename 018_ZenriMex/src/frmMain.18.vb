' Shows a temporary form modally, then disposes it, because ShowDialog leaves closed forms
' undisposed.
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub cmdTest_Click(sender As Object, e As EventArgs)
        Dim tempForm As New frmTempForm()
        tempForm.ShowDialog()
        tempForm.Dispose()
    End Sub

End Class
