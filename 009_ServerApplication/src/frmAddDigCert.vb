Imports System.IO

''' <summary>
''' Issues a user's certificate signed by the company CA (CERTIFICATES row of UR0000): the user,
''' the subject fields, and the days it is valid (validtill). With blnReissue it is one of the
''' certificates re-issued after the CA changed (icntr of imax). btncreate makes the key, the
''' request and the signed certificate with openssl in DVCERTS\&lt;n&gt;, and stores them (ADDCERTIFICATE).
''' </summary>
Public Class frmAddDigCert
    Inherits DevExpress.XtraEditors.XtraForm

    Public icntr As Integer = 1
    Public imax As Integer = 1
    Public blnCertSaved As Boolean
    Public uid As String = ""
    Public validtill As Integer = 365
    Private ReadOnly blnReissue As Boolean
    Friend WithEvents cmbUser As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtIssuedto As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEmail As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDept As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCity As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtState As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents lkpCountryName As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblOrgNm As New DevExpress.XtraEditors.LabelControl
    Friend WithEvents btncreate As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton
    Private dtUsers As DataTable

    Public Sub New()
        Me.New(False)
    End Sub

    Public Sub New(ByVal blnReissueCert As Boolean)
        blnReissue = blnReissueCert
        Dim y As Integer = 12
        For Each pair As Object() In New Object() {New Object() {"User:", cmbUser}, New Object() {"Issued to:", txtIssuedto}, New Object() {"E-mail:", txtEmail}, New Object() {"Department:", txtDept},
                                                    New Object() {"City:", txtCity}, New Object() {"State:", txtState}, New Object() {"Country (2 letters):", lkpCountryName}, New Object() {"Organization:", lblOrgNm}}
            Controls.Add(New Label With {.Text = CStr(pair(0)), .Location = New Point(12, y + 2), .Size = New Size(110, 20)})
            Dim box As Control = CType(pair(1), Control)
            box.Location = New Point(125, y) : box.Size = New Size(280, 22)
            Controls.Add(box)
            y += 30
        Next
        cmbUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        dtUsers = objDB.cmdDataTable("SELECT USERID, USERNAME, FULLNAME, EMAIL FROM USERMASTER WHERE DELFLAG='1' AND USERID <> 'UR0000' ORDER BY USERNAME")
        For Each row As DataRow In dtUsers.Rows
            cmbUser.Properties.Items.Add(CStr(row("USERNAME")))
        Next
        btncreate.Text = "Create" : btncreate.Location = New Point(249, y + 8) : btncreate.Size = New Size(75, 26)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(330, y + 8) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {btncreate, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, y + 46)
        Text = strDVTitleServer
    End Sub

    Private Sub cmbUser_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbUser.SelectedIndexChanged
        If cmbUser.SelectedIndex < 0 Then Exit Sub
        Dim row As DataRow = dtUsers.Rows(cmbUser.SelectedIndex)
        uid = CStr(row("USERID"))
        txtIssuedto.Text = If(IsDBNull(row("FULLNAME")), CStr(row("USERNAME")), CStr(row("FULLNAME")))
        txtEmail.Text = If(IsDBNull(row("EMAIL")), "", CStr(row("EMAIL")))
    End Sub

    ''' <summary>Runs openssl (DVCERTS\openssl.exe, else the one on the path) in the work folder; its exit code.</summary>
    Private Function OpenSsl(ByVal strArgs As String, ByVal strDir As String) As Integer
        Dim strExe As String = Path.Combine(Path.Combine(Application.StartupPath, "DVCERTS"), "openssl.exe")
        If Not File.Exists(strExe) Then strExe = "openssl"
        Dim psi As New ProcessStartInfo(strExe, strArgs) With {.WorkingDirectory = strDir, .UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardError = True}
        Using p As Process = Process.Start(psi)
            WriteLogServer(p.StandardError.ReadToEnd)
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    Public Sub btncreate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btncreate.Click
        Try
            If uid = "" OrElse txtIssuedto.Text.Trim = "" Then
                cmbUser.Focus()
                Exit Sub
            End If
            Dim ca As DataTable = objDB.cmdDataTable("SELECT CRTFILE, DOTKEY FROM CERTIFICATES WHERE USERID='UR0000' AND STATUS=0")
            If ca.Rows.Count = 0 Then Exit Sub
            Dim strDir As String = Path.Combine(Path.Combine(Application.StartupPath, "DVCERTS"), CStr(icntr))
            Directory.CreateDirectory(strDir)
            File.WriteAllBytes(Path.Combine(strDir, "CoCA.crt"), CType(ca.Rows(0)("CRTFILE"), Byte()))
            File.WriteAllBytes(Path.Combine(strDir, "CoCA.key"), CType(ca.Rows(0)("DOTKEY"), Byte()))
            Dim strSubject As String = "/CN=" & txtIssuedto.Text.Trim & "/emailAddress=" & txtEmail.Text.Trim & If(txtDept.Text.Trim = "", "", "/OU=" & txtDept.Text.Trim) &
                If(lblOrgNm.Text.Trim = "", "", "/O=" & lblOrgNm.Text.Trim) & If(txtCity.Text.Trim = "", "", "/L=" & txtCity.Text.Trim) &
                If(txtState.Text.Trim = "", "", "/ST=" & txtState.Text.Trim) & If(CStr(lkpCountryName.EditValue) = "", "", "/C=" & CStr(lkpCountryName.EditValue))
            Dim strPwd As String = Guid.NewGuid.ToString("N").Substring(0, 12)
            If OpenSsl("req -new -newkey rsa:2048 -nodes -keyout eu.key -out eu.csr -subj """ & strSubject.Replace("""", "") & """", strDir) <> 0 OrElse
               OpenSsl("x509 -req -in eu.csr -CA CoCA.crt -CAkey CoCA.key -CAcreateserial -days " & Math.Max(validtill, 1) & " -out eu.crt", strDir) <> 0 OrElse
               OpenSsl("pkcs12 -export -in eu.crt -inkey eu.key -out eu.pfx -passout pass:" & strPwd, strDir) <> 0 Then
                Exit Sub
            End If
            Dim crt As Byte() = File.ReadAllBytes(Path.Combine(strDir, "eu.crt"))
            Dim cert As New Security.Cryptography.X509Certificates.X509Certificate2(crt)
            objDB.storeProcedureNonQuery("ADDCERTIFICATE", New ArrayList From {"UID", "CRTNO", "CRTFILE", "PFXFILE", "PSWD", "EXPIRY", "COMMONNAME", "EMAILID", "STATUS", "DOTKEY"},
                New ArrayList From {uid, cert.SerialNumber, crt, File.ReadAllBytes(Path.Combine(strDir, "eu.pfx")), EncryptString(strPwd), cert.NotAfter, txtIssuedto.Text.Trim, txtEmail.Text.Trim, 0, File.ReadAllBytes(Path.Combine(strDir, "eu.key"))})
            blnCertSaved = True
            Directory.Delete(strDir, True)
            If Not blnReissue Then DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
