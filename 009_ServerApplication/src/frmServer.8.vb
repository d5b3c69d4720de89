' Manages the server's digital certificates: a license-gated start of new user certificates,
' viewing a certificate, revoking one through OpenSSL, and importing a replacement company CA
' package. The CERTIFICATES row with USERID 'UR0000' and STATUS 0 serves as the active company CA.
' Its certificate and key are written under DVCERTS whenever a certificate object or OpenSSL needs
' a file. Revocation writes temporary files, runs OpenSSL, deletes the files in the Exited
' handler, and then marks the row revoked. Import inserts the new CA through ADDCERTIFICATE,
' installs it, and calls Revoke_UpdateUserCerts only when the thumbprint differs from the previous
' CA.
Imports DevExpress.Office.Utils
Imports DevExpress.Utils
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Text.DataDetector
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting.Native.ExportOptionsPropertiesNames
Imports DevExpress.XtraRichEdit.Import.Rtf
Imports DevExpress.XtraSpellChecker
Imports MelraNexBL
Imports dvAttachment
Imports dvCommon
Imports dvEmailSetup
Imports dvEmailSetup.aspnet_Membership_BLL
Imports dvEmailSetup.UserMaster_BLL
Imports dvEmailSetup.UserMaster_DAL
Imports dvUtilities
Imports dvWFHistory
Imports dvWFTransitionActions
Imports dvWorkflow
Imports ICSharpCode.SharpZipLib.Zip
Imports OpenVaultBL
Imports RecordManagement
Imports System.Data.SqlClient
Imports System.Diagnostics.Eventing
Imports System.ServiceProcess
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Microsoft.Win32.TaskScheduler
Imports System.Text
Imports dvUserDefaults
Imports System.Security.Principal
Imports Preference_Settings
Imports System.Security.Cryptography
Imports System.IO
Imports ChilkatDotNet48
Imports Microsoft.SqlServer.Management.Smo
Imports System.Security.Cryptography.X509Certificates
Imports System.IO.Packaging

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Holds the running OpenSSL revoke process so the form keeps a reference to it while
    ''' CertRevoked is attached to its Exited event.
    ''' </summary>
    Private p As Process
    ''' <summary>
    ''' Grid view of the current certificates; the revoke button reads USERID, CRID and CRTFILE from
    ''' its focused row.
    ''' </summary>
    Friend WithEvents gvDigCert_Current As DevExpress.XtraGrid.Views.Grid.GridView

    ''' <summary>
    ''' Returns True when creating a certificate must be blocked, after showing the reason. It
    ''' returns False (the Boolean default) when creation may go ahead, and also after any logged
    ''' exception.
    ''' </summary>
    Private Function checkkeys() As Boolean
        Dim kval As String
        Dim ki As String
        Try
            ' OpenSubKey returns Nothing when the key is absent, so GetValue then throws; the
            ' Catch below logs this, and the method returns False.
            kval = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("DVSBDCKEY")
            If blnUltimate Then
                ' Counts active user certificates whose user exists in USERMASTER, leaving out the
                ' company CA row UR0000.
                Dim count As Integer = objDB.cmdExecuteScalar("SELECT count(*) FROM CERTIFICATES C , USERMASTER U WHERE C.USERID=U.USERID AND STATUS=0 AND C.USERID<>'UR0000'", False)
                If kval Is Nothing Or kval = "" Then
                    ' With no stored key, the limit defaults to 5. Five active user certificates
                    ' then equal "5" and block creation, while four do not.
                    ki = 5
                Else
                    ' When decryption yields Nothing, ki stays unassigned and the comparison below
                    ' runs against it.
                    Dim dval As String = DecryptString(kval, CpuId, False)
                    If dval Is Nothing Then
                    Else
                        ki = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("DVSBDCCOUNT")
                        ' The stored count is encrypted separately and decrypted here to become
                        ' the limit compared against count.
                        ki = DVCommon.DecryptString(ki, "", False)
                        Dim dKeys(5) As String
                        Dim j As Integer = 0
                        ' Splits the decrypted value into 5-character pieces; a 15-character value
                        ' gives ks = 1, 6, 11 and fills dKeys(0) to dKeys(2).
                        For ks As Short = 1 To dval.Trim.Length Step 5
                            dKeys(j) = Mid(dval, ks, 5)
                            j = j + 1
                        Next
                    End If
                End If
                ' ki is a String, so VB converts it for the numeric comparison; the block happens
                ' only on an exact match with the active count.
                If count = ki Then
                    XtraMessageBox.Show(Message("SG12"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                End If
            Else
                ' Outside the blnUltimate branch, a key must exist; the query runs only after the
                ' key decrypts successfully.
                If kval IsNot Nothing And kval <> "" Then
                    Dim dval As String = DecryptString(kval, CpuId, False)
                    If dval Is Nothing Then
                    Else
                        ki = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("DVSBDCCOUNT")
                        ki = DVCommon.DecryptString(ki, "", False)

                        Dim dKeys(5) As String
                        Dim j As Integer = 0
                        For ks As Short = 1 To dval.Trim.Length Step 5
                            dKeys(j) = Mid(dval, ks, 5)
                            j = j + 1
                        Next
                        Dim count As Integer = objDB.cmdExecuteScalar("SELECT count(*) FROM CERTIFICATES C , USERMASTER U WHERE C.USERID=U.USERID AND STATUS=0 AND C.USERID<>'UR0000'", False)
                        If count = ki Then
                            XtraMessageBox.Show(Message("SG12"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return True
                        End If
                    End If
                Else
                    ' Without a stored key this branch always blocks creation, with message SG15.
                    XtraMessageBox.Show(Message("SG15"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Function

    ''' <summary>
    ''' Validates the company CA before opening frmAddDigCert, then refreshes both certificate grids
    ''' after the dialog closes, whatever its result.
    ''' </summary>
    Private Sub btnnewcertificate_Click(sender As System.Object, e As System.EventArgs) Handles btnnewcertificate.Click

        Try
            ' Trial mode skips checkkeys entirely; the CA checks below still run.
            If Not blnTrail Then
                If checkkeys() = True Then
                    Exit Sub
                End If
            End If


            ' Rows(0) throws when no active CA row exists; the exception is logged and no dialog
            ' opens.
            Dim CRTFile As Byte() = objDB.cmdDataTable("SELECT CRID, USERID,CRTNO, CRTFILE,PFXFILE,PASSWORD,EXPIRY,COMMONNAME,EMAIL_ADD,DOTKEY FROM CERTIFICATES WHERE USERID='UR0000' AND STATUS=0 ").Rows(0).Item("CRTFILE")
            ' CreateFromCertFile needs a path, so the stored bytes are first written to CoCA.crt.
            File.WriteAllBytes(Application.StartupPath & "\DVCERTS\CoCA.crt", CRTFile)

            Dim cer As New System.Security.Cryptography.X509Certificates.X509Certificate2(System.Security.Cryptography.X509Certificates.X509Certificate.CreateFromCertFile(Application.StartupPath & "\DVCERTS\CoCA.crt"))

            Dim Subject As String = cer.Subject.ToString
            Dim comname As String = cer.GetNameInfo(System.Security.Cryptography.X509Certificates.X509NameType.SimpleName, False)
            Dim validdate As DateTime = cer.NotAfter


            Dim kval As String = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("DVSBDCKEY")
            ' When a key is stored, or the install is blnUltimate and not a trial, a CA whose
            ' simple name is the trial name is refused with SG13.
            If kval IsNot Nothing And kval <> "" OrElse (blnUltimate AndAlso Not blnTrail) Then

                If comname = "Melranex DS Trial" Then
                    XtraMessageBox.Show(Message("SG13"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' Compares against midnight today, so a CA whose NotAfter falls later today still
            ' passes, while one that expired yesterday is refused with SG14.
            If (validdate < Now.Date) Then
                XtraMessageBox.Show(Message("SG14"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            Dim frmadd As New frmAddDigCert
            frmadd.ShowDialog()
            displaydigi_cert_current()
            displaydigicert()
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the certificate from the clicked grid row in the standard Windows certificate dialog.
    ''' </summary>
    Private Sub rephypDigCert_Click(sender As System.Object, e As System.EventArgs) Handles rephypDigCert.Click
        Try
            ' The hyperlink editor's parent is the grid control; its main view supplies the
            ' focused row's certificate bytes.
            Dim postedFile As Byte() = CType(CType(CType(sender, DevExpress.XtraEditors.HyperLinkEdit).Parent, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView).GetFocusedRowCellValue("CRTFILE")
            Dim cer As New System.Security.Cryptography.X509Certificates.X509Certificate2(postedFile)
            System.Security.Cryptography.X509Certificates.X509Certificate2UI.DisplayCertificate(cer)
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, revokes the focused certificate with "openssl ca -revoke" using the
    ''' active company CA key and certificate, then sets that row's STATUS to 2.
    ''' </summary>
    Private Sub btnRevokeCert_Click(sender As System.Object, e As System.EventArgs) Handles btnRevokeCert.Click
        Try
            If XtraMessageBox.Show(Message("CR01"), strDVCommonTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim userID As String
                userID = gvDigCert_Current.GetFocusedRowCellValue("USERID")

                ' Nothing happens when there is no active CA row, because the revoke step needs
                ' its key and certificate.
                Dim dt As DataTable = objDB.cmdDataTable("SELECT CRID, USERID,CRTNO, CRTFILE,PFXFILE,PASSWORD,EXPIRY,COMMONNAME,EMAIL_ADD,DOTKEY FROM CERTIFICATES WHERE USERID='UR0000' AND STATUS=0 ")
                If dt.Rows.Count > 0 Then
                    Dim Dotkey As Byte() = dt.Rows(0).Item("DOTKEY")
                    ' OpenSSL reads the CA key, the CA certificate and the target certificate as
                    ' files, so all three are written under DVCERTS.
                    File.WriteAllBytes(Application.StartupPath & "\DVCERTS\CoCA.key", Dotkey)

                    Dim CRTFile As Byte() = dt.Rows(0).Item("CRTFILE")


                    File.WriteAllBytes(Application.StartupPath & "\DVCERTS\CoCA.crt", CRTFile)

                    Dim postedFile As Byte() = CType(gvDigCert_Current.GetFocusedRowCellValue("CRTFILE"), Byte())
                    File.WriteAllBytes(Application.StartupPath & "\DVCERTS\eu.crt", postedFile)

                    ' CRID is captured now so the UPDATE after OpenSSL targets the same row even
                    ' if grid focus changes.
                    Dim certID As String = gvDigCert_Current.GetFocusedRowCellValue("CRID")


                    p = New Process
                    ' Exited is raised only when EnableRaisingEvents is True; without it
                    ' CertRevoked would never delete the temporary files.
                    p.EnableRaisingEvents = True
                    p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    ' Uses the bundled openssl.exe when present; otherwise it relies on "openssl"
                    ' being found on the PATH.
                    p.StartInfo.FileName = """" & Application.StartupPath & "\DVCERTS\openssl.exe" & """"
                    If Not File.Exists(Application.StartupPath & "\DVCERTS\openssl.exe") Then p.StartInfo.FileName = "openssl"
                    ' Every path is quoted so that a StartupPath containing spaces stays a single
                    ' argument.
                    p.StartInfo.Arguments = "ca -keyfile """ & Application.StartupPath & "\DVCERTS\CoCA.key""" & " -cert """ & Application.StartupPath & "\DVCERTS\CoCA.crt""" & " -revoke """ & Application.StartupPath & "\DVCERTS\eu.crt""" & " -config """ & Application.StartupPath & "\DVCERTS\EndUserConfig.txt"""
                    WriteLogServer("From Process: " & p.StartInfo.Arguments)
                    ' UseShellExecute must be False for the output redirection below to be
                    ' allowed.
                    p.StartInfo.UseShellExecute = False
                    p.StartInfo.RedirectStandardError = True
                    p.StartInfo.RedirectStandardOutput = True
                    p.StartInfo.StandardOutputEncoding = Encoding.ASCII
                    p.StartInfo.CreateNoWindow = True
                    AddHandler p.Exited, AddressOf CertRevoked
                    p.Start()

                    WriteLog("DVCERTS\openssl ca -keyfile .\DVCERTS\CoCA.key -cert .\DVCERTS\CoCA.crt -revoke .\DVCERTS\eu.crt -config .\DVCERTS\EndUserConfig.txt")
                    WriteLog(p.StartInfo.Arguments)
                    ' Reading standard output to the end before WaitForExit keeps the child from
                    ' stalling on a full output pipe.
                    Dim s As String = p.StandardOutput.ReadToEnd
                    p.WaitForExit()
                    p.Close()
                    ' Single quotes in the CRID are doubled before it is placed in the SQL
                    ' literal; STATUS 2 marks the row as revoked.
                    objDB.cmdExecuteScalar("UPDATE CERTIFICATES SET STATUS=2 WHERE CRID='" & Replace(certID, "'", "''") & "'", False)
                    displaydigi_cert_current()
                End If


            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on process exit and deletes the CA key, CA certificate and target certificate that were
    ''' written for OpenSSL, skipping any file already gone.
    ''' </summary>
    Private Sub CertRevoked(ByVal sendingProcess As Object, ByVal e As System.EventArgs)
        Try
            If IO.File.Exists(Application.StartupPath & "\DVCERTS\CoCA.key") Then
                IO.File.Delete(Application.StartupPath & "\DVCERTS\CoCA.key")
            End If
            If IO.File.Exists(Application.StartupPath & "\DVCERTS\CoCA.crt") Then
                IO.File.Delete(Application.StartupPath & "\DVCERTS\CoCA.crt")
            End If
            If IO.File.Exists(Application.StartupPath & "\DVCERTS\eu.crt") Then
                IO.File.Delete(Application.StartupPath & "\DVCERTS\eu.crt")
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Imports a company CA package chosen by the user and stores it as the active CA row. If the
    ''' new certificate differs from the previous CA, user certificates are updated through
    ''' Revoke_UpdateUserCerts.
    ''' </summary>
    Private Sub hypAddcompca_OpenLink(sender As System.Object, e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hypAddcompca.OpenLink
        Try
            WaitCursor()
            Dim ofd As New OpenFileDialog
            ' The wait dialog is created here but shown only after the package checks pass; the
            ' Finally block closes it on every path.
            connWait = New DevExpress.Utils.WaitDialogForm("", My.Resources.App_PleaseWait, New Size(225, 50), Me)
            If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then


                ' Success is detected by comparing Uncompress's returned text to its success
                ' message; any other text skips the import silently.
                If Uncompress(ofd.FileName, Application.StartupPath & "\DVCERTS", "DVCHA0602") = "FILE DECOMPRESSED SUCCESSFULLY!!!" Then

                    ' The package must provide all three of CoCA.crt, CoCA.pfx and CoCA.key,
                    ' because each is read below.
                    If IO.File.Exists(Application.StartupPath & "\DVCERTS\CoCA.crt") AndAlso
                    IO.File.Exists(Application.StartupPath & "\DVCERTS\CoCA.pfx") AndAlso
                    IO.File.Exists(Application.StartupPath & "\DVCERTS\CoCA.key") Then


                        ' These lists are parallel: the item at index i in each one describes the
                        ' same ADDCERTIFICATE parameter, so every list needs ten entries in the
                        ' same order.
                        Dim ParamNamesList As Collections.ArrayList = New Collections.ArrayList
                        Dim ParamValuesList As Collections.ArrayList = New Collections.ArrayList
                        Dim ParamDirectionList As Collections.ArrayList = New Collections.ArrayList
                        Dim ParamDBTypeList As Collections.ArrayList = New Collections.ArrayList
                        Dim ParamSizeList As Collections.ArrayList = New Collections.ArrayList
                        Dim paramHashList As Collections.ArrayList = New Collections.ArrayList


                        connWait.Show()

                        Dim Revoke As Boolean
                        Dim cert_old As System.Security.Cryptography.X509Certificates.X509Certificate2
                        Dim DTKey As Byte()
                        Dim CRTFile As Byte()

                        Dim dt As DataTable = objDB.cmdDataTable("SELECT CRID, USERID,CRTNO, CRTFILE,PFXFILE,PASSWORD,EXPIRY,COMMONNAME,EMAIL_ADD,DOTKEY FROM CERTIFICATES WHERE USERID='UR0000' AND STATUS=0 ")
                        If dt.Rows.Count > 0 Then
                            'Save KEY From DB to File System
                            DTKey = dt.Rows(0).Item("DOTKEY")
                            ' The previous CA is saved under _org names so that it does not
                            ' overwrite the just-extracted CoCA files.
                            File.WriteAllBytes(Application.StartupPath & "\DVCERTS\CoCA_org.key", DTKey)

                            'Save CRT from DB to File System
                            CRTFile = dt.Rows(0).Item("CRTFILE")
                            File.WriteAllBytes(Application.StartupPath & "\DVCERTS\CoCA_org.crt", CRTFile)

                            cert_old = New System.Security.Cryptography.X509Certificates.X509Certificate2(System.Security.Cryptography.X509Certificates.X509Certificate.CreateFromCertFile(Application.StartupPath & "\DVCERTS\CoCA_org.crt"))

                        Else
                            ' With no previous CA row, there is nothing to revoke.
                            Revoke = False
                        End If

                        Dim cer As New System.Security.Cryptography.X509Certificates.X509Certificate2(System.Security.Cryptography.X509Certificates.X509Certificate.CreateFromCertFile(Application.StartupPath & "\DVCERTS\CoCA.crt"))

                        ' A new thumbprint sets Revoke to True; re-importing the same certificate
                        ' leaves user certificates untouched.
                        If Not cert_old Is Nothing Then
                            If cert_old.Thumbprint = cer.Thumbprint Then
                                Revoke = False
                            Else
                                Revoke = True
                            End If
                        End If


                        Dim Subject As String = cer.Subject.ToString

                        Dim comname, mailadd As String
                        comname = ""
                        mailadd = ""

                        ' Each subject element that begins with "E" is treated as an email entry;
                        ' E="value" becomes value once the quotes are stripped, and the last match
                        ' wins.
                        Dim arr() As String = ConvertSubjecttoStringArr(Subject)
                        For Each val As String In arr
                            If val.Trim.StartsWith("E") Then
                                Dim exval As String = val.Trim.Substring(val.Trim.IndexOf("=") + 1)
                                If exval.Trim.StartsWith("""") And exval.Trim.EndsWith("""") Then
                                    exval = exval.Trim.Substring(1, exval.Length - 2)
                                End If
                                mailadd = exval
                            End If
                        Next
                        ' The simple name taken from the certificate becomes the COMMONNAME
                        ' column.
                        comname = cer.GetNameInfo(System.Security.Cryptography.X509Certificates.X509NameType.SimpleName, False)
                        Dim validdate As DateTime = cer.NotAfter


                        'col names
                        ParamNamesList.Add("UID")
                        ParamNamesList.Add("CRTNO")
                        ParamNamesList.Add("CRTFILE")
                        ParamNamesList.Add("PFXFILE")
                        ParamNamesList.Add("PSWD")
                        ParamNamesList.Add("EXPIRY")
                        ParamNamesList.Add("COMMONNAME")
                        ParamNamesList.Add("EMAILID")
                        ParamNamesList.Add("STATUS")
                        ParamNamesList.Add("DOTKEY")

                        'col values
                        ParamValuesList.Add("UR0000")
                        ' The serial number is stored as CRTNO, and its length is used as the
                        ' parameter size below.
                        ParamValuesList.Add(cer.SerialNumber)
                        'save crtfile to ParamValuesList from file system
                        Dim fs1 As New FileStream(Application.StartupPath & "\DVCERTS\CoCA.crt", FileMode.Open, FileAccess.Read)
                        ' Each file is read in a single call into a buffer sized to the file
                        ' length.
                        Dim CRTfile1 As Byte() = New Byte(fs1.Length - 1) {}
                        fs1.Read(CRTfile1, 0, Convert.ToInt32(fs1.Length))
                        fs1.Close()
                        ParamValuesList.Add(CRTfile1)
                        'save pfxfile to ParamValuesList from file system
                        Dim fs As New FileStream(Application.StartupPath & "\DVCERTS\CoCA.pfx", FileMode.Open, FileAccess.Read)
                        Dim pfxfile As Byte() = New Byte(fs.Length - 1) {}
                        fs.Read(pfxfile, 0, Convert.ToInt32(fs.Length))
                        fs.Close()
                        ParamValuesList.Add(pfxfile)

                        ' PSWD is stored empty for the company CA row.
                        ParamValuesList.Add("")
                        ParamValuesList.Add(cer.NotAfter)
                        ParamValuesList.Add(comname)
                        ParamValuesList.Add(mailadd)
                        ' STATUS 0 marks the row as active, which is the same filter every CA
                        ' query in this form uses.
                        ParamValuesList.Add(0)
                        'save CoCA.key file to ParamValuesList from file system
                        Dim fs2 As New FileStream(Application.StartupPath & "\DVCERTS\CoCA.key", FileMode.Open, FileAccess.Read)
                        Dim dotkey As Byte() = New Byte(fs2.Length - 1) {}
                        fs2.Read(dotkey, 0, Convert.ToInt32(fs2.Length))
                        fs2.Close()
                        ParamValuesList.Add(dotkey)

                        'insert directions and dbtypes
                        ParamDirectionList.Add(1)
                        ' The value 1 is ParameterDirection.Input, so all ten parameters are
                        ' inputs.
                        ParamDirectionList.Add(1)
                        ParamDirectionList.Add(1)
                        ParamDirectionList.Add(1)
                        ParamDirectionList.Add(1)
                        ParamDirectionList.Add(1)
                        ParamDirectionList.Add(1)
                        ParamDirectionList.Add(1)
                        ParamDirectionList.Add(1)
                        ParamDirectionList.Add(1)

                        ' The types line up with the names: Char for UID, VarBinary for the three
                        ' file blobs, DateTime for EXPIRY and SmallInt for STATUS.
                        ParamDBTypeList.Add(SqlDbType.Char)
                        ParamDBTypeList.Add(SqlDbType.NVarChar)
                        ParamDBTypeList.Add(SqlDbType.VarBinary)
                        ParamDBTypeList.Add(SqlDbType.VarBinary)
                        ParamDBTypeList.Add(SqlDbType.NVarChar)
                        ParamDBTypeList.Add(SqlDbType.DateTime)
                        ParamDBTypeList.Add(SqlDbType.NVarChar)
                        ParamDBTypeList.Add(SqlDbType.NVarChar)
                        ParamDBTypeList.Add(SqlDbType.SmallInt)
                        ParamDBTypeList.Add(SqlDbType.VarBinary)

                        'insert sizes
                        ParamSizeList.Add(6)
                        ' UID's size of 6 matches the six characters of UR0000. Blob sizes follow
                        ' the actual byte counts, so no file content is cut off.
                        ParamSizeList.Add(cer.SerialNumber.ToString.Length)
                        ParamSizeList.Add(CRTfile1.Length)
                        ParamSizeList.Add(pfxfile.Length)
                        ParamSizeList.Add(12)
                        ParamSizeList.Add(8)
                        ParamSizeList.Add(50)
                        ParamSizeList.Add(50)
                        ParamSizeList.Add(1)
                        ParamSizeList.Add(dotkey.Length)

                        'execute store procedure
                        objDB.storeProcedureNonQuery("ADDCERTIFICATE", ParamNamesList, ParamValuesList, ParamDirectionList, paramHashList, ParamDBTypeList, ParamSizeList)

                        ' The new CA is installed only after the database insert, so a failed
                        ' insert throws before installation and is logged.
                        Install_Company_Cert()

                        ' Runs only when the imported CA's thumbprint differs from the previous
                        ' active CA.
                        If Revoke Then
                            Revoke_UpdateUserCerts()
                        End If
                        displaydigicert()

                    End If

                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        Finally
            ' Restores the cursor and disposes the wait dialog on success, failure, or a cancelled
            ' file picker.
            DefaultCursorSB()
            If connWait IsNot Nothing Then
                connWait.Close()
                connWait.Dispose()
            End If
        End Try

    End Sub

End Class
