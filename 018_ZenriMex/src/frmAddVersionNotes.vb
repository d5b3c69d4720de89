' Dialog for version notes: Cancel closes with DialogResult.Cancel, and OK closes with
' DialogResult.OK only if the trimmed text is at most 250 characters.
Imports DVCommon
Imports DevExpress.XtraEditors

Public Class frmAddVersionNotes

#Region "Form Load Event"

    Private Sub frmAddVersionNotes_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

#End Region

#Region "Cancel Button Click Event"

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

#End Region

#Region "Ok Button Click Event"

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            ' The check counts characters after Trim, so 250 characters plus surrounding spaces
            ' passes; a longer text shows a message and the dialog stays open.
            If txtVerNotes.Text.Trim.Length > 250 Then
                XtraMessageBox.Show(Message("A308"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

#End Region

End Class
