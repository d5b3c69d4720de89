' Dialog where the user picks open or check-out; both buttons share one handler that sets the
' radio choice and closes the form with OK.
Imports DVCommon

Public Class frmCheckinViewOpt

    Private Sub frmCheckinViewOpt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The icon is read from the embedded resource "AppIcon.ico", looked up in this form type's
        ' namespace.
        Me.Icon = New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "AppIcon.ico"))
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click, btnCheckOut.Click
        Try
            ' A Tag of "O" selects option 0; any other Tag selects option 1, and a missing Tag
            ' throws into the Catch below.
            If CType(sender, DevExpress.XtraEditors.SimpleButton).Tag.ToString = "O" Then
                Me.rdoOption.SelectedIndex = 0
            Else
                Me.rdoOption.SelectedIndex = 1
            End If
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Errors are always logged, and are shown to the user only when show_error is set.
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
