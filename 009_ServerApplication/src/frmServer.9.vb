' Handles several server-console jobs on this form: revoking and reissuing end-user digital
' certificates under the company CA, installing the CA certificate, extracting password-protected
' zip archives, printing a grouped owner-wise document report, managing e-forms, and saving the
' backup split count to the registry. Certificate work passes through files in the DVCERTS folder
' beside the executable. The CA key and certificate are written there from the database, openssl
' revokes each user certificate, and frmAddDigCert then issues a replacement. The e-form handlers
' share the pt field, which gvEForms_MouseUp sets and gvEForms_DoubleClick later hit-tests.
' Database work goes through objDB, and errors are logged rather than rethrown.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.ComponentModel
Imports System.Security.Cryptography.X509Certificates
Imports System.DirectoryServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Sockets
Imports System.Data.Odbc
Imports System.DirectoryServices.AccountManagement
Imports System.Net.Security
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraTab.Buttons
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars

Imports TaskScheduler
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Threading.Thread
Imports System.Runtime.InteropServices.Marshal
Imports System.Text
Imports System.Data.Sql
Imports Microsoft.SqlServer.Management.Smo
Imports System.Management

Imports DevExpress.Data.Filtering
Imports DevExpress.Spreadsheet
Imports LDAP_Operations
Imports DevExpress.XtraCharts
Imports System.Net.Mail
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Data

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' gdConcUser_DoubleClick clicks btnConcEdit from code, and hypViewCert keeps raw certificate
    ''' bytes in its Tag for hypViewCert_Click to display.
    ''' </summary>
    Friend WithEvents btnConcEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hypViewCert As DevExpress.XtraEditors.HyperLinkEdit
    ''' <summary>
    ''' The checked descriptions in chkFileListOwner become the report condition in
    ''' btnOwnerReport_Click, and lblOwnerwiseReport's text starts the printed title.
    ''' </summary>
    Friend WithEvents chkFileListOwner As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents lblOwnerwiseReport As DevExpress.XtraEditors.LabelControl


#Region "Digital Certificate Codes"

    ''' <summary>
    ''' Works in two phases. First it revokes every active (STATUS=0) user certificate with openssl,
    ''' using the CA row (USERID 'UR0000'), and marks those rows STATUS=2. Then it issues a
    ''' replacement for each of the same users by driving frmAddDigCert without showing it. If there
    ''' is no active CA row, the method stops before revoking anything and the error is logged.
    ''' </summary>
    Private Sub Revoke_UpdateUserCerts()
        Try
            ' Both tables are loaded before any change. The second loop reuses this dtRevokeCerts
            ' snapshot, so the STATUS=2 update further down does not empty the list of users to
            ' reissue.
            Dim dtRevokeCerts As DataTable = objDB.cmdDataTable("SELECT * FROM CERTIFICATES WHERE USERID != 'UR0000' AND STATUS=0")
            Dim dtCACert As DataTable = objDB.cmdDataTable("SELECT CRID, USERID,CRTNO, CRTFILE,PFXFILE,PASSWORD,EXPIRY,COMMONNAME,EMAIL_ADD,DOTKEY FROM CERTIFICATES WHERE USERID='UR0000' AND STATUS=0 ")

            'create and save key and certificate from db to application path
            Dim bKey As Byte()
            ' Rows(0) throws when no active CA row exists, which sends control to the Catch.
            bKey = CType(dtCACert.Rows(0).Item("DOTKEY"), Byte())
            ' The Finally block deletes CoCA.key whether or not the run succeeds. CoCA.crt stays
            ' on disk because the second phase and Install_Company_Cert read it.
            File.WriteAllBytes(Application.StartupPath & "\DVCERTS\CoCA.key", bKey)

            Dim bData As Byte()
            bData = CType(dtCACert.Rows(0).Item("CRTFILE"), Byte())
            File.WriteAllBytes(Application.StartupPath & "\DVCERTS\CoCA.crt", bData)

            For Each dRowRevokeCert As DataRow In dtRevokeCerts.Rows
                Dim bEndUserCert As Byte()
                bEndUserCert = CType(dRowRevokeCert.Item("CRTFILE"), Byte())
                ' Every certificate is written to the same eu.crt path, one at a time.
                ' CertRevoked_all deletes the file when each openssl process exits.
                File.WriteAllBytes(Application.StartupPath & "\DVCERTS\eu.crt", bEndUserCert)
                p = New Process()
                p.EnableRaisingEvents = True
                p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                ' Quoting the path keeps folders with spaces working. When no bundled openssl.exe
                ' is present, the bare name "openssl" is resolved through the system PATH.
                p.StartInfo.FileName = Chr(34) & Application.StartupPath & "\DVCERTS\openssl.exe" & Chr(34)
                If Not File.Exists(Application.StartupPath & "\DVCERTS\openssl.exe") Then p.StartInfo.FileName = "openssl"

                ' "openssl ca -revoke" signs nothing new. It records the given certificate as
                ' revoked in the CA database that the -config file points to, using the CA key and
                ' certificate written above.
                p.StartInfo.Arguments = "ca -keyfile " & Chr(34) & Application.StartupPath & "\DVCERTS\CoCA.key" & Chr(34) & " -cert " & Chr(34) & Application.StartupPath & "\DVCERTS\CoCA.crt" & Chr(34) & " -revoke " & Chr(34) & Application.StartupPath & "\DVCERTS\eu.crt" & Chr(34) & " -config " & Chr(34) & Application.StartupPath & "\DVCERTS\EndUserConfig.txt" & Chr(34)
                WriteLogServer("From Process: " & p.StartInfo.Arguments)
                ' UseShellExecute must be False for the output streams to be redirected.
                p.StartInfo.UseShellExecute = False
                p.StartInfo.RedirectStandardError = True
                p.StartInfo.RedirectStandardOutput = True
                p.StartInfo.StandardOutputEncoding = System.Text.Encoding.ASCII
                p.StartInfo.CreateNoWindow = True
                ' The Exited event is raised only because EnableRaisingEvents was set to True
                ' above.
                AddHandler p.Exited, AddressOf CertRevoked_all
                p.Start()
                WriteLog("DVCERTS\openssl ca -keyfile .\DVCERTS\CoCA.key -cert .\DVCERTS\CoCA.crt -revoke .\DVCERTS\eu.crt -config .\DVCERTS\EndUserConfig.txt")

                WriteLog(p.StartInfo.Arguments)
                ' Standard output is read to the end before WaitForExit. This stops openssl from
                ' stalling on a full output pipe while this thread waits for it to exit.
                Dim outputx As String = p.StandardOutput.ReadToEnd
                p.WaitForExit()
                p.Close()
            Next

            ' One bulk update marks all the previously active user certificates as revoked after
            ' the loop, instead of updating each row inside it.
            objDB.cmdExecuteNonQuery("UPDATE CERTIFICATES SET STATUS=2 WHERE USERID != 'UR0000' AND STATUS=0", Nothing, Nothing, Nothing, Nothing)

            'Adding new digital certificate
            Dim objCert As X509Certificate2, datEndDate As DateTime
            ' The CA certificate is loaded once. Its subject supplies country, state, city and
            ' organisation for every new certificate, and its NotAfter date bounds their validity.
            objCert = New X509Certificate2(X509Certificate.CreateFromCertFile(Application.StartupPath & "\DVCERTS\CoCA.crt"))

            ' icnt counts from 1. It tells the form its position (icntr out of imax) and names
            ' each user's scratch folder, such as DVCERTS\1 and DVCERTS\2.
            Dim icnt = 1
            For Each dRowUserCert As DataRow In dtRevokeCerts.Rows
                Dim objform As New frmAddDigCert(True)

                objform.icntr = icnt
                objform.imax = dtRevokeCerts.Rows.Count
                objform.blnCertSaved = False

                ' Each subject part has the form KEY=value, and the value may be quoted. For C=IN,
                ' IndexOf("=") is 1, so Substring(2) gives "IN". For O="A, B", the value "A, B" in
                ' quotes is reduced by Substring(1, Length-2) to A, B. The StartsWith tests keep C
                ' apart from CN and O apart from OU.
                Dim strArrSubject() As String = ConvertSubjecttoStringArr(objCert.Subject.ToString())
                For Each item As String In strArrSubject
                    If (item.Trim().StartsWith("C") And (Not item.Trim().StartsWith("CN"))) Then
                        Dim strCType As String = item.Trim().Substring((item.IndexOf("=") + 1))
                        If strCType.Trim().StartsWith(Chr(34)) And strCType.Trim().EndsWith(Chr(34)) Then
                            strCType = strCType.Trim().Substring(1, strCType.Length - 2)
                        End If
                        objform.lkpCountryName.EditValue = strCType
                    End If

                    If (item.Trim().StartsWith("S")) Then
                        Dim strCType As String = item.Trim().Substring((item.IndexOf("=") + 1))
                        If strCType.Trim().StartsWith(Chr(34)) And strCType.Trim().EndsWith(Chr(34)) Then
                            strCType = strCType.Trim().Substring(1, strCType.Length - 2)
                        End If
                        objform.txtState.Text = strCType
                    End If

                    If (item.Trim().StartsWith("L")) Then
                        Dim strCType As String = item.Trim().Substring((item.IndexOf("=") + 1))
                        If strCType.Trim().StartsWith(Chr(34)) And strCType.Trim().EndsWith(Chr(34)) Then
                            strCType = strCType.Trim().Substring(1, strCType.Length - 2)
                        End If
                        objform.txtCity.Text = strCType
                    End If

                    If (item.Trim().StartsWith("O") And (Not item.Trim().StartsWith("OU"))) Then
                        Dim strCType As String = item.Trim().Substring((item.IndexOf("=") + 1))
                        If strCType.Trim().StartsWith(Chr(34)) And strCType.Trim().EndsWith(Chr(34)) Then
                            strCType = strCType.Trim().Substring(1, strCType.Length - 2)
                        End If
                        objform.lblOrgNm.Text = strCType
                    End If
                Next

                ' In normal mode the new certificate runs until the CA expires. For example, a CA
                ' whose NotAfter is 100 days from today gives 100. Trial mode (blnTrail) always
                ' uses 60 days.
                Dim validtill As Integer = 0

                datEndDate = objCert.NotAfter
                If blnTrail = False Then
                    validtill = DateDiff(DateInterval.Day, Now.Date, datEndDate)
                Else
                    validtill = 60
                End If
                objform.validtill = validtill

                ' The folder is deleted and created again so each user's scratch files start from
                ' an empty folder.
                If Directory.Exists(Application.StartupPath & "\DVCERTS\" & icnt) Then
                    Directory.Delete(Application.StartupPath & "\DVCERTS\" & icnt, True)
                End If

                Directory.CreateDirectory(Application.StartupPath & "\DVCERTS\" & icnt)

                Dim bEndUserCert1 As Byte()

                bEndUserCert1 = CType(dRowUserCert.Item("CRTFILE"), Byte())
                File.WriteAllBytes(Application.StartupPath & "\DVCERTS\" & icnt & "\eu1.crt", bEndUserCert1)

                Dim objCertSource As X509Certificate2
                ' The old user certificate is read back from disk only to recover its subject.
                ' Only its first OU value is used, as the department.
                objCertSource = New X509Certificate2(X509Certificate.CreateFromCertFile(Application.StartupPath & "\DVCERTS\" & icnt & "\eu1.crt"))

                Dim strArrSource() As String = ConvertSubjecttoStringArr(objCertSource.Subject.ToString())
                For Each item As String In strArrSource
                    If (item.Trim().StartsWith("OU")) Then
                        Dim strCType As String = item.Trim().Substring((item.IndexOf("=") + 1))
                        If strCType.Trim().StartsWith(Chr(34)) And strCType.Trim().EndsWith(Chr(34)) Then
                            strCType = strCType.Trim().Substring(1, strCType.Length - 2)
                        End If
                        objform.txtDept.Text = strCType
                        Exit For
                    End If
                Next

                ' User id, e-mail and common name come from the database row, not from the old
                ' certificate's subject.
                objform.uid = dRowUserCert.Item("USERID")
                objform.txtEmail.Text = dRowUserCert.Item("EMAIL_ADD")
                objform.txtIssuedto.Text = dRowUserCert.Item("COMMONNAME")
                ' Calling the create button's handler directly runs the form's issuing logic
                ' without the user opening the dialog. blnCertSaved was reset to False before this
                ' call.
                objform.btncreate_Click(objform.btncreate, Nothing)
                icnt = icnt + 1


            Next
            ' The certificate display is refreshed once, after all users have been processed.
            displaydigi_cert_current()
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        Finally
            Try
                If File.Exists(Application.StartupPath & "\DVCERTS\CoCA.key") Then
                    File.Delete(Application.StartupPath & "\DVCERTS\CoCA.key")
                End If
            Catch ex As Exception
                WriteLogError(LogLocation.Server, ex)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Handles Exited for each revoke process and removes the temporary eu.crt, so an end-user
    ''' certificate file is not left in DVCERTS. A failed delete is only logged.
    ''' </summary>
    Private Sub CertRevoked_all(ByVal sendingProcess As Object, ByVal e As EventArgs)
        Try
            If File.Exists(Application.StartupPath & "\DVCERTS\eu.crt") Then
                File.Delete(Application.StartupPath & "\DVCERTS\eu.crt")
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Returns a status string rather than a Boolean. Success gives the fixed text "FILE
    ''' DECOMPRESSED SUCCESSFULLY!!!", and any failure (unlock, open or extract) gives Chilkat's
    ''' LastErrorText. Callers must compare against the success text to tell the two apart.
    ''' </summary>
    Private Function Uncompress(ByVal zippedFilePath As String, ByVal extractPath As String, Optional ByVal UncompressPassword As String = "ZIP_PASSWORD_PLACEHOLDER") As String
        Dim ret As Boolean
        Dim zip As New Chilkat.Zip

        Try
            ret = zip.UnlockComponent("CHILKAT_UNLOCK_CODE_PLACEHOLDER")
            If (ret <> True) Then
                Return zip.LastErrorText.ToString()
            End If

            ret = zip.OpenZip(zippedFilePath)
            If (ret <> True) Then
                Return zip.LastErrorText.ToString()
            End If

            ' The password is set after opening and before extracting, so encrypted entries can be
            ' decrypted during UnzipInto.
            zip.DecryptPassword = UncompressPassword

            Dim unzipped As Long
            ' UnzipInto returns the number of files extracted, or -1 on failure. A trailing
            ' backslash is added so extractPath is treated as a folder.
            unzipped = zip.UnzipInto(extractPath & "\")
            If (unzipped < 0) Then
                Return zip.LastErrorText.ToString()
            Else
                Return "FILE DECOMPRESSED SUCCESSFULLY!!!"
            End If
        Catch ex As Exception
            Return zip.LastErrorText.ToString()
        End Try
    End Function






    ''' <summary>
    ''' Adds the company CA certificate from CoCA.crt to the local machine's intermediate
    ''' certification authority store. Opening that store for ReadWrite needs administrative rights,
    ''' and a failure is logged rather than raised.
    ''' </summary>
    Private Sub Install_Company_Cert()
        Try
            Dim strCACertpath As String = Application.StartupPath & "\DVCERTS\CoCA.crt"
            Dim root As X509Store = New X509Store(StoreName.CertificateAuthority, StoreLocation.LocalMachine)
            root.Open(OpenFlags.ReadWrite)
            Dim objCert As X509Certificate2
            Dim collection As X509Certificate2Collection = New X509Certificate2Collection
            objCert = New X509Certificate2(X509Certificate.CreateFromCertFile(strCACertpath))
            collection = root.Certificates.Find(X509FindType.FindByThumbprint, objCert.Thumbprint.ToString(), True)

            root.Add(objCert)
            root.Close()
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tag must already hold the raw bytes of a certificate. A missing or invalid value makes the
    ''' X509Certificate2 constructor throw, and the error is only logged. The certificate is shown
    ''' in the standard Windows certificate dialog.
    ''' </summary>
    Private Sub hypViewCert_Click(sender As System.Object, e As System.EventArgs) Handles hypViewCert.Click
        Try
            Dim b As Byte()
            b = hypViewCert.Tag
            Dim objCert As New X509Certificate2(b)
            X509Certificate2UI.DisplayCertificate(objCert)
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Passes the same sender and arguments to btnnewcertificate_Click, so both buttons share one
    ''' code path.
    ''' </summary>
    Private Sub btnAddUserCert_Click(sender As System.Object, e As System.EventArgs) Handles btnAddUserCert.Click
        Try
            btnnewcertificate_Click(sender, e)
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub
#End Region


#Region "Document Report Tab"

    ''' <summary>
    ''' Builds the owner condition as a comma-separated list of the checked descriptions. blnCon
    ''' stays True only when every item is checked, and in that case the condition is cleared so the
    ''' report covers all owners. For example, with items A, B and C, checking A and C gives "A,C",
    ''' while checking all three gives "". If nothing is checked, strCon is also "".
    ''' </summary>
    Private Sub btnOwnerReport_Click(sender As System.Object, e As System.EventArgs) Handles btnOwnerReport.Click
        Try
            Dim i As Integer
            Dim strCon As String = String.Empty : Dim blnCon As Boolean = True
            For i = 0 To chkFileListOwner.Properties.Items.Count - 1
                If chkFileListOwner.Properties.Items(i).CheckState = CheckState.Checked Then
                    If strCon = String.Empty Then
                        strCon = chkFileListOwner.Properties.Items(i).Description
                    Else
                        strCon = strCon & "," & chkFileListOwner.Properties.Items(i).Description
                    End If
                Else
                    blnCon = False
                End If
            Next
            If blnCon = True Then strCon = ""

            Dim dtReport As New DataTable
            Dim paramName As ArrayList
            Dim paramValue As ArrayList
            paramName = New ArrayList : paramValue = New ArrayList

            ' Report type 9 of the Reports stored procedure gives this owner-wise file list.
            paramName.Add("REPORTTYPE") : paramValue.Add(9)
            paramName.Add("CONDITION") : paramValue.Add(strCon)

            ' The old data source, columns and group summaries are cleared first, so the grid
            ' builds its columns afresh from the new table and no summary from a previous report
            ' carries over.
            Me.grdReport.DataSource = Nothing
            Me.gvReport.Columns.Clear()
            Me.gvReport.GroupSummary.Clear()
            dtReport = objDB.storeProcedureDataTable("Reports", paramName, paramValue, Nothing)
            Me.grdReport.DataSource = dtReport : Me.grdReport.RefreshDataSource()

            ' Captions are set by position, so this relies on the procedure returning user, file
            ' and location in that order. A result with fewer than three columns throws and goes
            ' to the Catch.
            Me.gvReport.Columns(0).Caption = "UserName"
            Me.gvReport.Columns(1).Caption = "Filename"
            Me.gvReport.Columns(2).Caption = "Location"

            ' Grouping by the first column, together with the Count summary below, shows each
            ' user's file total after the group row, as in " (12)".
            Me.gvReport.Columns(0).GroupIndex = 0
            Dim gcnt As DevExpress.XtraGrid.GridGroupSummaryItem = Me.gvReport.GroupSummary.Add
            gcnt.FieldName = "USERNAME"
            gcnt.SummaryType = DevExpress.Data.SummaryItemType.Count
            gcnt.Tag = 1
            gcnt.DisplayFormat = " ({0})"

            Me.gvReport.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            ' The footer under the file name column shows the total count of files across all
            ' groups.
            Me.gvReport.Columns(1).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Count, My.Resources.Resources.TotalFiles & " {0:n0}")

            For i = 0 To Me.gvReport.Columns.Count - 1
                Me.gvReport.Columns(i).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            Next

            ' The Appearance settings style the on-screen grid and the AppearancePrint settings
            ' style the printed copy. A colour or font takes effect only once its matching Use...
            ' option is True.
            Me.gvReport.OptionsPrint.UsePrintStyles = True
            Me.gvReport.OptionsPrint.PrintHeader = True
            Me.gvReport.OptionsPrint.PrintFooter = True

            Me.gvReport.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.gvReport.AppearancePrint.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            Me.gvReport.Appearance.HeaderPanel.BackColor = Color.AliceBlue
            Me.gvReport.AppearancePrint.HeaderPanel.BackColor = Color.AliceBlue
            Me.gvReport.AppearancePrint.HeaderPanel.BackColor2 = Color.AntiqueWhite

            Me.gvReport.Appearance.HeaderPanel.Options.UseBackColor = True
            Me.gvReport.Appearance.HeaderPanel.Options.UseFont = True

            Me.gvReport.AppearancePrint.HeaderPanel.Options.UseFont = True

            Me.gvReport.Appearance.FooterPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.gvReport.AppearancePrint.FooterPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.gvReport.AppearancePrint.FooterPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            Me.gvReport.Appearance.FooterPanel.Options.UseFont = True
            Me.gvReport.Appearance.FooterPanel.Options.UseTextOptions = True

            Me.gvReport.AppearancePrint.FooterPanel.Options.UseFont = True
            Me.gvReport.AppearancePrint.FooterPanel.Options.UseTextOptions = True

            Me.gvReport.Appearance.FooterPanel.BackColor = Color.AliceBlue
            Me.gvReport.AppearancePrint.FooterPanel.BackColor = Color.AliceBlue
            Me.gvReport.AppearancePrint.FooterPanel.BackColor2 = Color.AntiqueWhite

            Me.gvReport.AppearancePrint.FooterPanel.Options.UseBackColor = True
            Me.gvReport.Appearance.FooterPanel.Options.UseBackColor = True

            Me.gvReport.Appearance.EvenRow.BackColor = Color.GhostWhite
            Me.gvReport.Appearance.OddRow.BackColor = Color.LightGray
            Me.gvReport.AppearancePrint.EvenRow.BackColor = Color.GhostWhite
            Me.gvReport.AppearancePrint.OddRow.BackColor = Color.LightGray

            Me.gvReport.Appearance.EvenRow.Options.UseBackColor = True
            Me.gvReport.Appearance.OddRow.Options.UseBackColor = True
            Me.gvReport.AppearancePrint.EvenRow.Options.UseBackColor = True
            Me.gvReport.AppearancePrint.OddRow.Options.UseBackColor = True

            Me.gvReport.AppearancePrint.GroupRow.BackColor = Color.Beige
            Me.gvReport.AppearancePrint.GroupRow.BackColor2 = Color.AntiqueWhite
            Me.gvReport.AppearancePrint.GroupRow.Options.UseBackColor = True

            ' When the condition is empty, the printed title says the resource "All" text instead
            ' of listing owner names.
            Grid_Print(Me.grdReport, lblOwnerwiseReport.Text + ": " + IIf(strCon = "", My.Resources.Resources.Title_All, strCon), "")

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Right-button double-clicks are ignored. Only a double-click on a data cell or on the row
    ''' indicator opens the concurrent-user editor, through btnConcEdit.
    ''' </summary>
    Private Sub gdConcUser_DoubleClick(sender As System.Object, e As System.EventArgs) Handles gdConcUser.DoubleClick
        Dim info As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo

        Try
            If CType(e, MouseEventArgs).Button = Windows.Forms.MouseButtons.Right Then Return

            info = Me.gvConcUser.CalcHitInfo(New Point(CType(e, MouseEventArgs).X, CType(e, MouseEventArgs).Y))
            ' HitTest is compared by its enum name as text.
            If (info.HitTest.ToString = "RowCell") Or (info.HitTest.ToString = "RowIndicator") Then
                Me.btnConcEdit.PerformClick()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region "EForm"

    Private Sub btnAddEForm_Click(sender As System.Object, e As System.EventArgs) Handles btnAddEForm.Click
        Dim objForm As frmEForms
        Try
            ' The wait dialog covers the time taken to construct frmEForms and is disposed before
            ' the modal form appears.
            connWait = New DevExpress.Utils.WaitDialogForm("", My.Resources.Resources.App_PleaseWait, New System.Drawing.Size(170, 50))
            connWait.Show()
            objForm = New frmEForms(frmEForms.OpenMode.NewMode, "")
            connWait.Dispose()
            ' The e-form list is reloaded only when the form closes with OK.
            If objForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                getEFormList()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub



    ''' <summary>
    ''' Does nothing unless a row is selected. The focused row handle is saved before editing and
    ''' restored after the reload, so focus returns to the same grid position.
    ''' </summary>
    Private Sub btnEditEForm_Click(sender As System.Object, e As System.EventArgs) Handles btnEditEForm.Click
        Dim objForm As frmEForms
        Dim strEFormID As String
        Dim intCurRowHandle As Integer


        Try
            If Me.gvEForms.SelectedRowsCount > 0 Then
                strEFormID = Me.gvEForms.GetFocusedRowCellValue("FORMID")
                intCurRowHandle = Me.gvEForms.FocusedRowHandle
                objForm = New frmEForms(frmEForms.OpenMode.EditMode, strEFormID)
                If objForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.getEFormList()
                    Me.gvEForms.FocusedRowHandle = intCurRowHandle
                End If
                objForm.Dispose()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub btnDeleteEForm_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteEForm.Click
        Try
            ' Button2 (No) is the default answer. The list is reloaded whether or not the deletion
            ' was confirmed.
            If XtraMessageBox.Show(Message("EF1"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                   MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim paramName As New ArrayList
                Dim paramValue As New ArrayList
                paramName.Add("FORMID") : paramValue.Add(Me.gvEForms.GetFocusedRowCellValue("FORMID"))
                objDB.storeProcedureNonQuery("EFORM_DELETEEFORM", paramName, paramValue)
            End If
            Me.getEFormList()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A change to the PUBLISHMODE check box is written straight to EFORM_MASTER while the cell is
    ''' still being edited, with e.Value as the new state: True becomes 1 and False becomes 0.
    ''' Single quotes in the form id are doubled before it goes into the SQL text. Every cell
    ''' change, in any column, reloads the list.
    ''' </summary>
    Private Sub gvEForms_CellValueChanging(sender As System.Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvEForms.CellValueChanging
        Dim sql As String
        Dim curFormID As String
        Try
            If e.Column Is Me.gvEForms.Columns("PUBLISHMODE") Then
                curFormID = Me.gvEForms.GetFocusedRowCellValue("FORMID")
                sql = "UPDATE EFORM_MASTER SET PUBLISHMODE=" & IIf(CType(e.Value, Boolean) = True, 1, 0) & " WHERE FORMID='" & Replace(curFormID, "'", "''") & "'"
                objDB.cmdExecuteNonQuery(sql, Nothing, Nothing, Nothing, Nothing)
            End If
            Me.getEFormList()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub



    ''' <summary>
    ''' Hit-tests the point that gvEForms_MouseUp last stored in pt, not the current cursor
    ''' position. Unlike the concurrent-user grid, only a data cell opens the editor, not the row
    ''' indicator.
    ''' </summary>
    Private Sub gvEForms_DoubleClick(sender As System.Object, e As System.EventArgs) Handles gvEForms.DoubleClick
        Try
            Dim info As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
            info = Me.gvEForms.CalcHitInfo(pt)
            If info.HitTest.ToString = "RowCell" Then
                Me.btnEditEForm_Click(sender, e)
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub gvEForms_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles gvEForms.MouseUp
        Try
            ' Saves the click position for the DoubleClick handler, which receives only plain
            ' EventArgs.
            pt = New Point(e.X, e.Y)
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


    Private Sub tpEForm_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles tpEForm.Paint

    End Sub

    Private Sub lblVersions_Click(sender As System.Object, e As System.EventArgs) Handles lblVersions.Click

    End Sub
#End Region

#Region "Central Document Backup Folder Options"
#End Region

    ''' <summary>
    ''' The new split count is written only while blnBkSets is True. Changes made while that flag is
    ''' False are not saved.
    ''' </summary>
    Private Sub spSplitCount_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles spSplitCount.EditValueChanged
        Try
            If blnBkSets = True Then
                ' OpenSubKey is opened with write access under LocalMachine. If the key does not
                ' exist it returns Nothing, SetValue then throws, and the error is logged.
                Dim DVServerKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True)
                DVServerKey.SetValue("SPLITBACKUP", spSplitCount.EditValue)
                DVServerKey.Close()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If MainModule.Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

End Class
