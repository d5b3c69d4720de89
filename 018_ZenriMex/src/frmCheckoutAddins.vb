' A simple modal dialog for add-ins at checkout: it applies the application icon on load, and its
' OK button closes it with an OK result.
Imports DVCommon

Public Class frmCheckoutAddins
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try

            ' Setting DialogResult closes a modal form and returns OK to the ShowDialog caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmCheckoutAddins_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub
End Class
