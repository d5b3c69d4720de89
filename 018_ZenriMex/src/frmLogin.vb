''' <summary>
''' The client's login. A user of the vault (USERMASTER, in use and active) is let in with the
''' password stored for him (kept as EncryptString keeps it, read the way frmChangePassword reads
''' it) or, for a domain user, with what the document server's domain check says; where two-factor
''' login is on and the user has a secret, frmTwoFAVerify must pass too, unless this device is
''' remembered for him. OK starts the session (ClientStart.StartSession); a refusal is shown on the
''' form, and the fifth one closes it.
''' </summary>
Public Class frmLogin

    Private intFailed As Integer = 0

    Public Sub New()
        InitializeComponent()
        Me.Text = strDVTitleClient & " - " & My.Resources.Login_Title
        lblUserName.Text = My.Resources.Login_UserName
        lblPassword.Text = My.Resources.Login_Password
        cmdOk.Text = My.Resources.Login_OK
        cmdCancel.Text = My.Resources.ButtonCaptionClose
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        Try
            Dim strRefusal As String = Nothing
            If txtUserName.Text.Trim = "" Then
                strRefusal = My.Resources.Login_EnterUserName
            Else
                Dim drUser As DataRow = CheckUser(txtUserName.Text.Trim, txtPassword.Text, strRefusal)
                If drUser IsNot Nothing Then
                    StartSession(drUser)
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                    Exit Sub
                End If
                intFailed += 1
            End If
            lblMessage.Text = strRefusal
            lblMessage.Visible = True
            txtPassword.Text = ""
            txtPassword.Focus()
            If intFailed >= 5 Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            lblMessage.Text = ex.Message
            lblMessage.Visible = True
        End Try
    End Sub

    ''' <summary>The user's row when the name and password let him in; else Nothing, and why in strRefusal.</summary>
    Public Shared Function CheckUser(ByVal strName As String, ByVal strPassword As String, ByRef strRefusal As String) As DataRow
        Dim dt As DataTable = objDB.cmdDataTable("SELECT USERID, USERNAME, FULLNAME, PASSWARD, EMAIL, ACTIVE, AUTHENTICATION, TWOFACODE FROM USERMASTER WHERE UPPER(USERNAME)=UPPER(@NAME) AND DELFLAG='1' AND USERTYPE=0",
                                                 New ArrayList From {"NAME"}, New ArrayList From {strName})
        strRefusal = My.Resources.Login_Wrong
        If dt.Rows.Count = 0 Then Return Nothing
        Dim dr As DataRow = dt.Rows(0)
        If Not CBool(dr("ACTIVE")) Then
            strRefusal = My.Resources.Login_Inactive
            Return Nothing
        End If
        If IsDomainUser(dr) Then
            ' The server checks a domain account (1 = valid); the check closes the server link,
            ' so the link is made again.
            Dim intAnswer As Short = mySocket.DOMAINUSER_AUTHENTICATION(strName, EncryptString(strPassword))
            mySocket.InitilizeConn()
            If intAnswer <> 1 Then Return Nothing
        Else
            Dim strInPwd As String = DecryptString(If(IsDBNull(dr("PASSWARD")), "", CStr(dr("PASSWARD"))), "", False)
            If StrComp(strPassword, strInPwd, CompareMethod.Binary) <> 0 Then Return Nothing
        End If
        If NeedsTwoFA(dr) Then
            Using frm As New frmTwoFAVerify(CStr(dr("USERID")).Trim)
                If frm.ShowDialog() <> DialogResult.OK Then
                    strRefusal = My.Resources.Login_TwoFAFailed
                    Return Nothing
                End If
            End Using
        End If
        strRefusal = Nothing
        Return dr
    End Function

    ''' <summary>A user whose AUTHENTICATION names no vault login logs in with his domain account.</summary>
    Private Shared Function IsDomainUser(ByVal dr As DataRow) As Boolean
        Dim strAuth As String = If(IsDBNull(dr("AUTHENTICATION")), "", CStr(dr("AUTHENTICATION")).Trim)
        Return strAuth <> "" AndAlso Not String.Equals(strAuth, "MELRANEX", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Two-factor login is asked when the server has it on (2FA_ENABLE), the user has a secret,
    ''' and this device is not remembered for him (registry _rdev0 to _rdev9: user and expiry).
    ''' </summary>
    Private Shared Function NeedsTwoFA(ByVal dr As DataRow) As Boolean
        If CStr(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='2FA_ENABLE'", False)) <> "TRUE" Then Return False
        If IsDBNull(dr("TWOFACODE")) OrElse CStr(dr("TWOFACODE")).Trim = "" Then Return False
        Dim strUser As String = CStr(dr("USERID")).Trim
        Dim key As Microsoft.Win32.RegistryKey = ClientKey()
        For i As Integer = 0 To 9
            Dim strDevice As String = CStr(key.GetValue("_rdev" & i, ""))
            If strDevice = "" Then Continue For
            Dim parts() As String = DecryptString(strDevice, "", False).Split("♠"c)
            Dim dtExpiry As Date
            If parts.Length = 2 AndAlso parts(0) = strUser AndAlso Date.TryParse(parts(1), dtExpiry) AndAlso dtExpiry > Now Then Return False
        Next
        Return True
    End Function
End Class
