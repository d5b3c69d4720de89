' A check-in choice dialog whose three buttons share one handler. Each button's Tag picks an
' option in rdoOption, and the dialog then closes with OK so the caller can read the chosen index.
Imports DVCommon

Partial Public Class frmCheckinViewOpt

    Public Sub New(ByVal FileName As String)
        InitializeComponent()

    End Sub
    Private Sub frmCheckinViewOpt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    ''' <summary>
    ''' Tag "O" selects index 0, "C" selects 1 and "D" selects 2. Any other tag leaves the selection
    ''' as it is but still returns OK, while a Nothing Tag throws, which is logged and keeps the
    ''' dialog open.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click, btnCheckOut.Click, btnEditInMelranex.Click
        Try
            If DirectCast(sender, DevExpress.XtraEditors.SimpleButton).Tag.ToString = "O" Then
                rdoOption.SelectedIndex = 0
            ElseIf DirectCast(sender, DevExpress.XtraEditors.SimpleButton).Tag.ToString = "C" Then
                rdoOption.SelectedIndex = 1
            ElseIf DirectCast(sender, DevExpress.XtraEditors.SimpleButton).Tag.ToString = "D" Then
                rdoOption.SelectedIndex = 2
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
