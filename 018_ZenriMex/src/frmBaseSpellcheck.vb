' On load, sets the form's spell checker to check as the user types, mark errors in magenta and
' also check controls in parent containers. Setup errors are logged, and shown only when
' show_error is true.
Imports DevExpress.XtraSpellChecker
Imports DevExpress.Utils
Public Class frmBaseSpellcheck

    Private Sub frmBaseSpellcheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' spell check settings
            SpellChecker1.SpellCheckMode = SpellCheckMode.AsYouType
            SpellChecker1.CheckAsYouTypeOptions.Color = System.Drawing.Color.Magenta
            SpellChecker1.CheckAsYouTypeOptions.CheckControlsInParentContainer = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub


End Class
