' Runs a change-password dialog for the user ID passed to the second constructor. When the
' old-password box is shown, the OK handler checks it against the stored value. It then validates
' the new entry, stores it encrypted in USERMASTER, sets a registry flag and closes with OK.
' Callers read the plain new password from StrUrPWD and the encrypted one from strPassword.
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports DevExpress.Utils
Imports ZenriMex.MainModule
Imports DVCommon.ModMain

Public Class frmChangePassword
    ''' <summary>
    ''' User ID whose row is read and updated; it stays Nothing when the parameterless constructor
    ''' is used.
    ''' </summary>
    Private sUID As String
    Friend strPassword As String
    Friend StrUrPWD As String
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Public Sub New(ByVal strUID As String)

        sUID = strUID
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            Dim strOldPass As String
            Dim strNewPass As String
            Dim strInPwd As String
            Dim PD As String
            ' When txtPass is hidden, the whole old-password check is skipped.
            If txtPass.Visible = True Then
                If txtPass.Text.Trim = "" Then
                    XtraMessageBox.Show(Message("A3"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPass.Focus()
                    Exit Sub
                Else
                    strOldPass = txtPass.Text.Trim
                    ' Single quotes in the ID are doubled so it fits inside the SQL literal; only
                    ' rows with DELFLAG '1' are matched.
                    strInPwd = objDB.cmdExecuteScalar("SELECT PASSWARD FROM USERMASTER WHERE USERID='" & Replace(sUID, "'", "''") & "'" & "AND DELFLAG='1'", False)
                    PD = strInPwd
                    strInPwd = DecryptString(PD, "", False)

                End If
            End If
            ' Binary comparison is case-sensitive, so "abc" and "ABC" do not match.
            If (StrComp(strOldPass, strInPwd, CompareMethod.Binary) <> 0) And txtPass.Visible = True Then
                XtraMessageBox.Show(Message("A5"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPass.Focus()
                Exit Sub
            End If
            If txtNew.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A3"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNew.Focus()
                Exit Sub
            Else
                If Not CheckPasswordStrength(txtNew.Text.Trim) Then
                    XtraMessageBox.Show(String.Format(Message("GU49"), vbNewLine & vbNewLine, vbNewLine), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtNew.Focus()
                    Exit Sub
                End If
                ' Both values are trimmed before comparing, so trailing spaces alone do not cause
                ' a mismatch.
                If txtNew.Text.Trim <> txtCon.Text.Trim Then
                    XtraMessageBox.Show(Message("A55"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtNew.Focus()
                    Exit Sub
                Else
                    ' The trimmed text is encrypted, and that encrypted value is what goes to the
                    ' database and to strPassword.
                    strNewPass = EncryptString(Trim(txtNew.Text), "1m22vvv5")
                    strPassword = strNewPass
                    ' The update matches by user ID only, without the DELFLAG filter used in the
                    ' read above.
                    objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET PASSWARD='" & strPassword & "'" & "WHERE USERID='" & Replace(sUID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    ' The key is opened writable so Zval can be set under the current user's hive.
                    Dim zchange As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
                    zchange.SetValue("Zval", "FALSE")
                    zchange.Close()
                    strInPwd = strPassword
                    XtraMessageBox.Show(Message("A96"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    StrUrPWD = Trim(txtNew.Text)
                    ' A ShowDialog caller that sees OK can then read StrUrPWD and strPassword.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' The exception is logged and the dialog stays open; the full text is shown only when
            ' show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' On a modal form this closes the dialog with Cancel and leaves both password fields
            ' unassigned.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmChangePassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        Me.Text = strDVTitleClient & " - " & Me.Text
    End Sub
End Class
