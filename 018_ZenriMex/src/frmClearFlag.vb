' Confirm-or-cancel dialog that sets its window icon on load, logging any failure to a file rather
' than raising it; each button sets the DialogResult returned to the caller.
Imports DVCommon

Public Class frmClearFlag

    Private Sub frmClearFlag_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
        Catch ex As Exception
            WriteLogError(LogLocation.File, ex)
        End Try
    End Sub
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Assigning DialogResult closes a form shown with ShowDialog.
        DialogResult = DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
