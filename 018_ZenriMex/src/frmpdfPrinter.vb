' Shows a print-option dialog whose checkbox starts from strDVVariables.PRINTOPTIONS. OK writes
' the checkbox state as a string to the shared-memory PrintOption tag, then sets an OK result.
' Cancel only sets a Cancel result.
Imports DVCommon

Public Class frmpdfPrinter


    Dim printer As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            WriteTagToMMFClient(SharedMMF.constMMF.PrintOption, chkPrint.Checked.ToString)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmPrinter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            LoadApplicationIcon(Me)
            ' CBool fails on text it cannot convert; the catch logs that failure.
            chkPrint.Checked = CBool(strDVVariables.PRINTOPTIONS)
            rgpPrint.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
