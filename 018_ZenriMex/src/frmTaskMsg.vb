' Confirmation dialog that shows a supplied DataTable in a grid and closes with OK or Cancel
' depending on the button pressed.
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain

Public Class frmTaskMsg
    Public Sub New(ByVal Dt As DataTable)
        InitializeComponent()
        Me.Text = strDVTitleClient & " - " & My.Resources.Resources.App_Confirmation
        gdError.DataSource = Dt
        gvError.PopulateColumns()
        ' Columns are generated from the table first, so it must contain UNAME and DOCNAME columns
        ' for these lookups to succeed.
        gvError.Columns("UNAME").Width = 30
        gvError.Columns("UNAME").Caption = My.Resources.Resources.Grid_Cap_User
        gvError.Columns("DOCNAME").Caption = My.Resources.Resources.Grid_Cap_Documents
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
