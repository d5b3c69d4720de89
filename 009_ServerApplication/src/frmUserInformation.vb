''' <summary>
''' Asks for a Windows or console account: the user name and password a scheduled task runs as,
''' and the administrator's login of the console (with "remember me").
''' </summary>
Public Class frmUserInformation
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents txtUserName As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkRemember As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton

    Public Sub New()
        Dim lblUser As New DevExpress.XtraEditors.LabelControl With {.Text = "User name:", .Location = New Point(12, 15), .Size = New Size(80, 20)}
        Dim lblPwd As New DevExpress.XtraEditors.LabelControl With {.Text = "Password:", .Location = New Point(12, 45), .Size = New Size(80, 20)}
        txtUserName.Location = New Point(100, 12) : txtUserName.Size = New Size(200, 22) : txtUserName.Name = "txtUserName"
        txtPassword.Location = New Point(100, 42) : txtPassword.Size = New Size(200, 22) : txtPassword.Name = "txtPassword"
        txtPassword.Properties.PasswordChar = "*"c
        chkRemember.Properties.Caption = "Remember me" : chkRemember.Location = New Point(100, 70) : chkRemember.Size = New Size(200, 22)
        btnOK.Text = "OK" : btnOK.Location = New Point(144, 100) : btnOK.Size = New Size(75, 26) : btnOK.DialogResult = DialogResult.OK
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(225, 100) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lblUser, lblPwd, txtUserName, txtPassword, chkRemember, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(315, 138)
        Text = strDVTitleServer
    End Sub
End Class
