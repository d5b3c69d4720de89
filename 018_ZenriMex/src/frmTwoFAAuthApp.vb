' Sets up two-factor authentication for one user. On load, a fresh GUID is turned into a secret by
' TwoFA, cut to 16 characters, shown in groups of four and encoded as a QR code from the generated
' URI. The user types a code; validations and TwoFA.VerifyCode must pass before Save is enabled.
' Save stores the secret for the user id, closes with OK and removes at most one matching stored
' registry value. The secret and userid fields carry state between these handlers, so Save relies
' on Load having set the secret, and the parameterless constructor leaves userid as Nothing.
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class frmTwoFAAuthApp
    Private obj As Guid
    Private secret As String
    Private userid As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Font sizes scale with the horizontal DPI factor; for example, a factor of 1.5 turns
        ' 14.25 into 21.375 points.
        lblQRCODE.Font = New Font(lblQRCODE.Font.FontFamily, Convert.ToSingle(14.25 * Me.ScaleDPI.ScaleFactorHorz), FontStyle.Bold)
        lblQRmanual.Font = New Font(lblQRmanual.Font.FontFamily, Convert.ToSingle(12.25 * Me.ScaleDPI.ScaleFactorHorz), FontStyle.Regular)
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub New(ByVal uid As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' This id feeds the QR URI, the saved record and the prefix match against the decrypted
        ' registry values.
        userid = uid
        lblQRCODE.Font = New Font(lblQRCODE.Font.FontFamily, Convert.ToSingle(14.25 * Me.ScaleDPI.ScaleFactorHorz), FontStyle.Bold)
        lblQRmanual.Font = New Font(lblQRmanual.Font.FontFamily, Convert.ToSingle(12.25 * Me.ScaleDPI.ScaleFactorHorz), FontStyle.Regular)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Dim ts As New TwoFA

            If ts.SaveTwoFA(secret, userid) Then
                DialogResult = DialogResult.OK
                ' Checks the ten values with suffixes 0 to 9, and deletes only the first one whose
                ' decrypted text starts with the user id.
                For index As Short = 0 To 9
                    ' If the key is missing, the exception is logged. The dialog still closes
                    ' with OK, as SaveTwoFA already succeeded.
                    If Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False).[GetValue]("_rdev" & index) IsNot Nothing Then
                        Dim ar As String = Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False).[GetValue]("_rdev" & index)

                        Dim _iv As String = ""
                        Dim pass As String
                        Dim vrf As Boolean = False
                        pass = DecryptString(ar, _iv, vrf)
                        If pass.StartsWith(userid) Then
                            Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", True).DeleteValue("_rdev" & index)
                            Exit For
                        End If
                    End If


                Next
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try


    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try

            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub btnverify_Click(sender As Object, e As EventArgs) Handles btnverify.Click
        Try
            If Not validations() Then Return
            Dim ts As New TwoFA
            Dim vf As Boolean = ts.VerifyCode(secret, "Melranex", txtCode.Text.Trim(), False)
            ' On success the code box and the Verify button are locked and Save is enabled, so
            ' Save is reachable only after a passing code; on failure they return to their
            ' editable state for another try.
            If vf Then
                lblVerify.Text = "Verified!"
                btnverify.Enabled = False
                lblVerify.ForeColor = Color.Green
                lblVerify.Visible = True
                btnSave.Enabled = True
                txtCode.Enabled = False
            Else
                lblVerify.Text = "Verification failed!"
                lblVerify.ForeColor = Color.Red
                btnverify.Enabled = True
                lblVerify.Visible = True
                btnSave.Enabled = False
                txtCode.Enabled = True
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub frmTwoFAAuthApp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Dim newId As New Guid()
            newId = Guid.NewGuid()
            Dim ts As New TwoFA
            Dim sec As String = ts.Create2FASecret(newId.ToString())
            ' Substring throws if the generated secret is shorter than 16 characters; the handler
            ' then logs the error and secret stays Nothing.
            secret = sec.Substring(0, 16)
            Dim uri = ts.GenerateURI(secret, userid)
            ' Adds a dash after each four-character group, turning "ABCDEFGHIJKLMNOP" into
            ' "ABCD-EFGH-IJKL-MNOP-", and then keeps 19 characters to drop the trailing dash.
            lblQRCODE.Text = Regex.Replace(secret, ".{4}", "$0-").Substring(0, 19)
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(uri)
            BarCodeControlQR.BinaryData = bytes
            ' Re-centres the label after its text changes; with a panel width of 400 and a label
            ' width of 200, X becomes 100.
            lblQRCODE.Location = New Point((Panel1.Width - lblQRCODE.Width) / 2, lblQRCODE.Location.Y)

        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub txtCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCode.KeyPress
        Try
            ' Typing hides any earlier result so that a stale verdict is not shown next to the
            ' edited code.
            lblVerify.Visible = False
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rejects an empty code or a trimmed code shorter than six characters and shows the message;
    ''' longer codes are passed on to VerifyCode. Any exception returns False without logging.
    ''' </summary>
    Private Function validations() As Boolean
        Try
            If txtCode.Text.Trim() = "" Then
                lblVerify.Text = Message("TFA2")
                lblVerify.Visible = True
                lblVerify.ForeColor = Color.Red
                Return False
            End If
            If txtCode.Text.Trim().Length < 6 Then
                lblVerify.Text = Message("TFA3")
                lblVerify.Visible = True
                lblVerify.ForeColor = Color.Red
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
