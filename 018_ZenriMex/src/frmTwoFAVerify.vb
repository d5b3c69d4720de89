' Runs the second-factor check after sign-in. On load it reads server settings to choose between
' an emailed code and an authenticator-app code, and in email-only mode it sends the email at
' once. The verify button validates the typed code, fetches and decrypts the user's stored secret,
' and asks TwoFA to check it. A pass can record this device in the current user's registry for the
' configured number of days, then closes with OK; repeated failures close with Cancel. The link
' handlers switch modes, and lblEmail's visibility is the shared flag that tells the verify step
' which mode is active.
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports DVCommon
Public Class frmTwoFAVerify
    ''' <summary>
    ''' Set only by the New(uid) overload; the parameterless constructor leaves it Nothing.
    ''' </summary>
    Dim userid As String
    ''' <summary>
    ''' Counts verify attempts that got past validations().
    ''' </summary>
    Dim i2facountr As Int16 = 0
    ''' <summary>
    ''' Day count read on load; "-1" hides the remember option, otherwise it is parsed with CInt
    ''' when a device entry is written.
    ''' </summary>
    Dim TwoFARem As String
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal uid As String)
        InitializeComponent()
        userid = uid
    End Sub

    Private Sub BtnVerify_Click(sender As Object, e As EventArgs) Handles btnVerify.Click
        Try
            lblverify.Visible = False
            If validations() = False Then
                Exit Sub
            End If
            ' Counting happens after validations(), so blank or short entries do not use up
            ' attempts.
            i2facountr = i2facountr + 1
            ' Single quotes in the id are doubled so it stays inside the SQL string literal.
            Dim twofacode As String = objDB.cmdExecuteScalar("SELECT TWOFACODE FROM USERMASTER WHERE USERID='" & Replace(userid, "'", "''") & "'", False).ToString

            Dim uwk As String = ""

            Dim iscor As String = DVCommon.DecryptString(twofacode, uwk, False)
            Dim twofav As Boolean
            ' A visible lblEmail means email mode, so VerifyCode gets True as its last argument;
            ' app mode passes False.
            If lblEmail.Visible = True Then
                Dim TwoFA As New TwoFA
                twofav = TwoFA.VerifyCode(iscor, "Melranex", txtCode.Text.Trim, True)

            Else
                Dim TwoFA As New TwoFA
                twofav = TwoFA.VerifyCode(iscor, "Melranex", txtCode.Text.Trim, False)

            End If
            ''check if the checkbox is checked 
            If twofav = True Then
                If chkRemem.Checked = True Then
                    ' Scans slots _rdev0 to _rdev9 in order. The first slot that holds this user's
                    ' entry is refreshed, or the first empty slot is claimed, and the loop stops.
                    ' If all ten slots hold other users' entries, nothing is written.
                    For i As Int16 = 0 To 9

                        If Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False).GetValue("_rdev" & i) IsNot Nothing Then
                            Dim devstr As String
                            devstr = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False).GetValue("_rdev" & i)
                            Dim uwk2 As String = ""
                            ' Entries are stored as "userid♠expiry", so a decrypted entry starting
                            ' with the id is taken as this user's.
                            If DVCommon.DecryptString(devstr, uwk2, False).StartsWith(userid) Then
                                ' For example, a TwoFARem of "30" gives an expiry thirty days from
                                ' now, stored as text after the ♠ separator.
                                Dim expiry As Date = Date.Now.AddDays(CInt(TwoFARem))
                                Dim dvkey As String = DVCommon.EncryptString(userid & "♠" & expiry.ToString, "DEVICE_KEY_PLACEHOLDER")
                                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", True).SetValue("_rdev" & i, dvkey)
                                Exit For
                            End If

                        Else

                            Dim expiry As Date = Date.Now.AddDays(CInt(TwoFARem))
                            Dim dvkey As String = DVCommon.EncryptString(userid & "♠" & expiry.ToString, "DEVICE_KEY_PLACEHOLDER")
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", True).SetValue("_rdev" & i, dvkey)
                            Exit For

                        End If
                    Next
                End If
                ' Setting DialogResult on a modally shown form closes it.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                lblverify.Visible = True
                lblverify.ForeColor = Color.Red
                lblverify.Text = "Verification failed"
                ' The counter rises before each check, so the fifth failed check (count 5)
                ' cancels; earlier failures leave the form open for a retry.
                If i2facountr > 4 Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            ' Any exception, such as a missing registry key making OpenSubKey return Nothing, is
            ' logged and the form stays open with no result set.
            DVCommon.WriteLogError(, ex)
        End Try
    End Sub


    Private Function validations() As Boolean
        Try
            ' Both checks use the trimmed text, empty first and then under six characters; each
            ' one shows its own message in lblverify and blocks verification.
            If txtCode.Text.Trim = "" Then
                lblverify.Text = Message("TFA2")
                lblverify.Visible = True
                lblverify.ForeColor = Color.Red
                Return False
            End If
            If txtCode.Text.Trim.Length < 6 Then
                lblverify.Text = Message("TFA3")
                lblverify.Visible = True
                lblverify.ForeColor = Color.Red
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub frmTwoFAVerify_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            TwoFARem = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='2FA_REMEMBER'", False).ToString
            ' "-1" turns remembering off; any other value shows the checkbox pre-checked with the
            ' day count.
            If TwoFARem = "-1" Then
                chkRemem.Visible = False
            Else
                chkRemem.Visible = True
                chkRemem.Checked = True
                chkRemem.Text = "Remember this device for " & TwoFARem.Trim & " days."
            End If
            '''''code compatibility for email and authenticator app both 
            Dim forMobile As String = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='2FA_MOBILE'", False).ToString
            Dim forsmtp As String = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='2FA_EMAIL'", False).ToString
            ' Only the exact strings "TRUE" and "FALSE" match, so any other combination leaves the
            ' controls as designed.
            If forsmtp = "TRUE" And forMobile = "FALSE" Then
                lblEmail.Visible = True
                lblapp.Visible = False
                hypApp.Visible = False
                hypEmail.Visible = False
                picEmail.Visible = True
                picmobile.Visible = False
                If forsmtp = "TRUE" Then
                    Dim TwoFA As New TwoFA
                    TwoFA.SendCodeByEmail(userid)
                End If
            End If
            If forsmtp = "FALSE" And forMobile = "TRUE" Then
                lblEmail.Visible = False
                hypEmail.Visible = False
                hypApp.Visible = False
                picEmail.Visible = False
                picmobile.Visible = True
            End If
            ' With both enabled, the email controls are hidden and app mode is shown first; the
            ' app-side controls keep their designer settings.
            If forsmtp = "TRUE" And forMobile = "TRUE" Then
                lblEmail.Visible = False
                hypEmail.Visible = False
                picEmail.Visible = False
            End If
        Catch ex As Exception
            DVCommon.WriteLogError(, ex)
        End Try
    End Sub

    Private Sub HypApp_Click(sender As Object, e As EventArgs) Handles hypApp.Click
        Try
            ' Sends the email code and switches to email mode, making hypEmail the way back.
            WaitDialogFrm("Sending email...", Nothing)
            Dim TwoFA As New TwoFA
            TwoFA.SendCodeByEmail(userid)
            lblEmail.Visible = True
            lblapp.Visible = False
            hypApp.Visible = False
            hypEmail.Visible = True
            picmobile.Visible = False
            picEmail.Visible = True
            ' Sleeping on the UI thread keeps the wait dialog up for three seconds before it
            ' closes.
            Threading.Thread.Sleep(3000)
            WaitDialogFormClose(False)
        Catch ex As Exception
            DVCommon.WriteLogError(, ex)
        End Try
    End Sub

    Private Sub HypEmail_Click(sender As Object, e As EventArgs) Handles hypEmail.Click
        Try
            WaitDialogFrm("Processing...", Nothing)
            ' Returns to app mode without sending anything; hiding lblEmail makes the next verify
            ' use app mode.
            lblEmail.Visible = False
            lblapp.Visible = True
            picmobile.Visible = True
            hypApp.Visible = True
            hypEmail.Visible = False
            picEmail.Visible = False
            Threading.Thread.Sleep(3000)
            WaitDialogFormClose(False)
        Catch ex As Exception
            DVCommon.WriteLogError(, ex)
        End Try
    End Sub

    Private Sub txtCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCode.KeyPress
        Try
            ' Clears the last error as soon as the user types.
            lblverify.Visible = False
        Catch ex As Exception
            DVCommon.WriteLogError(, ex)
        End Try
    End Sub
End Class
