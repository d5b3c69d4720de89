' Lets a user replace their password and optionally queue an email telling them about it. The user
' ID given to the constructor picks the table for every query: IDs starting with "EU" use
' EXTERNALUSER, all others use USERMASTER. Load fetches the user's email address into strEmail.
' The alert checkbox handler reads strEmail and unticks itself when it cannot be used. OK
' validates and stores the encrypted password, queues the email if the box is ticked, and hands
' the plain new password back through StrUrPWD.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Public Class frmChangePassword

    ''' <summary>
    ''' Set before InitializeComponent, so Load and every handler can use it to choose the table.
    ''' </summary>
    Private sUID As String
    ''' <summary>
    ''' Set only after the update and any alert queueing succeed, so a caller should read it only
    ''' when DialogResult is OK.
    ''' </summary>
    Friend StrUrPWD As String
    ''' <summary>
    ''' Stays "" if the Load query throws, and the alert checkbox then refuses to stay ticked.
    ''' </summary>
    Private strEmail As String = ""

    Public Sub New(ByVal strUID As String)
        sUID = strUID
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim strEncryptedPwd As String
        Dim strCOMP As ArrayList, strFUSER As ArrayList
        Dim strQuery As String
        Dim strBODY As String, strUNAME As String
        Try
            ' Both fields are trimmed, so a whitespace-only entry counts as empty, and "abc "
            ' matches "abc" in the next check.
            If Trim(txtNew.Text) = "" Then
                XtraMessageBox.Show(Message("GU12"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNew.Focus()
                Exit Sub
            End If
            If Trim(txtNew.Text) <> Trim(txtCon.Text) Then
                XtraMessageBox.Show(Message("GU13"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNew.Focus()
                Exit Sub
            End If
            ' The trimmed text is encrypted, and the ciphertext is what gets stored, with single
            ' quotes doubled inside the SQL literal.
            strEncryptedPwd = Encrypt(Trim(txtNew.Text), "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
            If sUID.StartsWith("EU") Then
                objDB.cmdExecuteNonQuery("UPDATE EXTERNALUSER SET PASSWARD='" & Replace(strEncryptedPwd, "'", "''") & "'WHERE USERID='" & Replace(sUID, "'", "''") & "'")
            Else
                objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET PASSWARD='" & Replace(strEncryptedPwd, "'", "''") & "'WHERE USERID='" & Replace(sUID, "'", "''") & "'")
            End If
            ' Success is reported before the email is queued. If queueing throws, the catch logs
            ' it and the form stays open with the password already changed.
            XtraMessageBox.Show(Message("GU14"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If chkAlert.Checked Then
                strCOMP = New ArrayList
                strFUSER = New ArrayList
                If sUID.StartsWith("EU") Then
                    ' The display name falls back to USERNAME when FULLNAME is null or an empty
                    ' string.
                    strQuery = "SELECT CASE WHEN FULLNAME IS NULL THEN USERNAME " & _
                        "WHEN FULLNAME='' THEN USERNAME ELSE FULLNAME END UNAME FROM " & _
                        "EXTERNALUSER WHERE USERID='" & Replace(sUID, "'", "''") & "'"
                Else
                    strQuery = "SELECT CASE WHEN FULLNAME IS NULL THEN USERNAME " & _
                        "WHEN FULLNAME='' THEN USERNAME ELSE FULLNAME END UNAME FROM " & _
                        "USERMASTER WHERE USERID='" & Replace(sUID, "'", "''") & "'"
                End If
                strUNAME = objDB.cmdExecuteScalar(strQuery)
                strBODY = "<table width=100% cellspacing=0 border=0 align=Left style=""font-family: verdana; font-size: 90%;color: black"">"
                strBODY = strBODY & "<tr><td align=left>"

                ' The resource template gets the display name as {0} and the trimmed new password
                ' as {1}.
                strBODY = strBODY & String.Format((My.Resources.frmChngPswd_Email_body), strUNAME, Trim(txtNew.Text))

                ' External users get an empty footer cell; all other users get the footer
                ' resource.
                If sUID.StartsWith("EU") Then
                    strQuery = ""
                Else
                    strQuery = My.Resources.frmChngPswd_Email_footer
                End If

                strBODY = strBODY & "<BR></BR><BR></BR><table width=100% cellspacing=0 border=0 align=Left style=""font-family: verdana; font-size: 90%;color: black""><tr bgcolor=#dddddd><td align=left>" & strQuery & "</td></tr></table></td></tr></table>"

                ' The two lists are parallel: each parameter name in strCOMP pairs with the value
                ' at the same index in strFUSER, so additions must keep them aligned.
                strCOMP.Add("EMAILALERTID") : strFUSER.Add("PWDRESET")
                strCOMP.Add("EMAILFROM") : strFUSER.Add(SMTPSettings.SenderEmail)
                strCOMP.Add("EMAILTO") : strFUSER.Add(strEmail)
                ' CC and BCC are sent as database nulls rather than empty strings.
                strCOMP.Add("EMAILCC") : strFUSER.Add(System.DBNull.Value)
                strCOMP.Add("EMAILBCC") : strFUSER.Add(System.DBNull.Value)
                strCOMP.Add("EMAILSUBJECT") : strFUSER.Add(My.Resources.frmChngPswd_Email_Subject)
                strCOMP.Add("EMAILBODY") : strFUSER.Add(strBODY)
                objDB.storeProcedureNonQuery("ADDEMAILALERTQUEUE", strCOMP, strFUSER)
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            StrUrPWD = Trim(txtNew.Text)
            Me.Close()
        Catch ex As Exception
            ' Errors are always logged and shown in a raw message box only when Show_Error is set.
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' The caller can tell a cancel from a successful change, and StrUrPWD stays unset.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmChangePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleServer & " - " & Me.Text
            ' strEmail is read here so the checkbox handler can check it before the user presses
            ' OK.
            If sUID.StartsWith("EU") Then
                strEmail = objDB.cmdExecuteScalar("SELECT EMAIL FROM EXTERNALUSER WHERE USERID='" & Replace(sUID, "'", "''") & "'")
            Else
                strEmail = objDB.cmdExecuteScalar("SELECT EMAIL FROM USERMASTER WHERE USERID='" & Replace(sUID, "'", "''") & "'")
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkAlert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlert.CheckedChanged
        Try
            If chkAlert.Checked = True Then
                ' Unticking here fires CheckedChanged again, but that call does nothing because
                ' Checked is then False.
                If strEmail = "" Or strEmail = "-1" Then
                    XtraMessageBox.Show(Me, Message("EA1"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    chkAlert.Checked = False : Exit Sub
                Else
                    If SMTPSettings.EnableEmailAlerts = False Then
                        XtraMessageBox.Show(Me, Message("EA2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        chkAlert.Checked = False : Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
