' Dialog for saving a checked-in document: it opens titled with the file name and with the
' new-version option preselected, the option boxes show or hide a version-note field, and OK sets
' an OK dialog result.
Imports DVCommon

Public Class frmSaveOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(ByVal fileName As String)

        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()


            chkNewVersion.Checked = True
            Me.Text = "Save Checked-In Document: " & fileName

            'Keep the form on top at all times
            Me.TopMost = True
        Catch ex As Exception
            WriteLogError(LogLocation.ClientLog, ex)
        End Try
    End Sub

    Private Sub chk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNewDocument.CheckedChanged, chkNewVersion.CheckedChanged, chkDelete.CheckedChanged, chkOverwrite.CheckedChanged
        Try
            ' Only the new-version box decides here, whichever of the four boxes raised the event,
            ' so any check change while it is checked clears a note already typed.
            If chkNewVersion.Checked Then
                lblVersionNote.Visible = True
                txtVersionNote.EditValue = ""
                txtVersionNote.Visible = True
                txtVersionNote.Focus()
            Else
                lblVersionNote.Visible = False
                txtVersionNote.Visible = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.ClientLog, ex)
        End Try


    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
