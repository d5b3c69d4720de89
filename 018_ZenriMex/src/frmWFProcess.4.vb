' Saves the user's decision on the current workflow step: it either hands the task to another user
' or records the chosen transition. Before saving, it checks the input, the instance lock and
' whether the step already has an action. When the chosen transition requires a digital signature
' and a password, PDF documents of the instance are checked out, signed with the user's
' certificate and default signature, checked back in as a new version and logged. A signing error
' undoes the checkout in progress and stops the save. After a successful save, the main view is
' refreshed, the form is reloaded or the dialog closes with OK, depending on the mode; SqlText
' escapes values placed inside SQL string literals.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports GdPicture10
Imports System.IO
Imports MelranexBL.clsDocumentSharing
Imports DVUser.User
Imports System.Security.Cryptography.X509Certificates
Imports DevExpress.Utils.Extensions
Imports MelranexBL.clsUserRights
Imports DVCommon
Imports PDFSignDll.PFXSign
Partial Public Class frmWFProcess
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs validation, the lock check, the optional signing pass and then either delegation or the
    ''' transition save, in that order; the result decides how the form and main view are refreshed.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' Delegating needs a target user. A normal action needs a selected transition and,
            ' when the next-participant list is visible, at least one entry in it.
            If chkDelegate.Checked Then
                ' In Visual Basic, Nothing compares equal to "", so an unset EditValue also fails
                ' the second test.
                If cmbUser.EditValue Is Nothing Or cmbUser.EditValue = "" Then
                    XtraMessageBox.Show(Me, Message("W15"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
            Else
                If SelectedTransID Is Nothing Or SelectedTransID = "" Then
                    XtraMessageBox.Show(Me, Message("W5"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
                If dvAttachNextParticipants.Visible = True AndAlso dvAttachNextParticipants.ItemCount = 0 Then
                    XtraMessageBox.Show(Me, Message("W24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
            End If

            ' Signing is attempted only if at least one name in the ♠-separated document log ends
            ' in .PDF, compared in upper case using the Cl_En culture.
            Dim blnHasPdf As Boolean = False

            For Each sName In objWFInstance.DocNames_Log.Split("♠").ToList
                If sName.ToUpper(Cl_En).EndsWith(".PDF") Then
                    blnHasPdf = True
                    Exit For

                End If

            Next

            ' The instance counts as locked by someone else only when INSTANCELOCK is true, the
            ' lock holder's name differs from the current user's, and the current user is not an
            ' admin. A lookup result of "-1" is treated as an empty name. For example, if user A
            ' holds the lock, a non-admin user B is blocked while A is not.
            Dim blnLockedByOther As Boolean = False

            If Convert.ToBoolean(objDB.cmdExecuteScalar("SELECT INSTANCELOCK FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID, False)) = True Then
                Dim strLockUserName As String
                strLockUserName = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID=(SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID & ")", False)
                If strLockUserName = "-1" Then
                    strLockUserName = ""
                End If
                If strLockUserName <> strUserName And blnIsAdmin = False Then
                    blnLockedByOther = True
                End If
            End If

            Dim blnSuccess As Boolean
            Dim blnConfirmTransaction = False
            Dim wfAct As New MelranexBL.MelranexWorkflow.WFUserActions

            ' Work continues only if no action is recorded yet for this process and instance and
            ' no one else holds the lock. Otherwise the Else branch shows W17, resets the instance
            ' and sets blnSuccess to True.
            If wfAct.IsActionTaken(objCurInstanceDetails.ProcessID, objCurInstanceDetails.InstanceID) = False And
                blnLockedByOther = False Then

                ' Cancelling the password dialog abandons the save. wfAct is disposed before every
                ' early exit.
                If PasswordRequired Then
                    Dim objPasswordDialog As New frmWFPassword(frmWFPassword.openmode.Password)

                    If objPasswordDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                        objPasswordDialog.Dispose()
                        wfAct.Dispose()
                        Exit Sub
                    End If
                    objPasswordDialog.Dispose()
                End If

                ' For transitions that do not fire on first completion, a user who already has an
                ' action recorded on this step must confirm with A458. Answering No abandons the
                ' save; Yes stops the search at the first match.
                If chkDelegate.Checked = False Then
                    If wfTrans.Find(Function(m) m.TRANSID = SelectedTransID).TRANSOCCURSWHEN <> MelranexBL.TransOccursWhen.OnFirstCompletion Then

                        If objCurInstanceDetails.UserActions.Count > 0 Then
                            For Each action In objCurInstanceDetails.UserActions
                                If action.ActionBy = strUserId Then
                                    Dim strMsg As String = String.Format(Message("A458"), vbNewLine)
                                    If XtraMessageBox.Show(strMsg, strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                        wfAct.Dispose()
                                        Exit Sub
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If


                ' Signing happens only when not delegating, a password is required, the transition
                ' is marked DIGITALLYSIGN, ShowDigitalCertificate is set, and (checked next) at
                ' least one document is a PDF.
                If chkDelegate.Checked = False AndAlso PasswordRequired AndAlso wfTrans.Find(Function(m) m.TRANSID = SelectedTransID).DIGITALLYSIGN AndAlso ShowDigitalCertificate Then

                    Dim dtCert As DataTable

                    If blnHasPdf Then

                        ' Only certificates with STATUS=0 qualify, and only the first row is used
                        ' later for the PFX file, common name and CRID.
                        dtCert = objDB.cmdDataTable("SELECT CRID,PFXFILE,COMMONNAME FROM CERTIFICATES WHERE USERID ='" & SqlText(strUserId) & "' AND STATUS=0")

                        If dtCert.Rows.Count <= 0 Then

                            XtraMessageBox.Show(Message("A407"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            wfAct.Dispose()
                            Exit Sub

                        End If

                        ' At least one signature definition must exist. The details are then taken
                        ' from the user's DEFAULTSIGN=1 row, joined with USERMASTER to get NAME.
                        If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM SIGNATURE WHERE USERID ='" & SqlText(strUserId) & "'", False)) <= 0 Then

                            XtraMessageBox.Show(Message("A409"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            wfAct.Dispose()
                            Exit Sub

                        End If

                        Dim ActiveSign As DataTable

                        Dim strSQL As String = "SELECT  SIGNID ,SIGNATURE.USERID, SIGNNAME, IMAGE_OR_TEXT, TIMESTAMP, TIMESTAMP_FORMAT, IMAGEFILE, SIGN_TEXT, " &
                        "FONT, USEDFOR, DESIGNATION, SIGN_VISIBLE, " &
                        " CONTACTINFO, COMPANYNAME, CUSTOMTEXT, NAME, DEFAULTSIGN" &
                        " FROM  SIGNATURE, USERMASTER " &
                        " WHERE SIGNATURE.USERID= '" & SqlText(strUserId) & "' AND SIGNATURE.DEFAULTSIGN=1 AND SIGNATURE.USERID=USERMASTER.USERID"

                        ActiveSign = objDB.cmdDataTable(strSQL)

                        WaitCursor()
                        'Applying digital signature to document and check in
                        WaitDialogFrm(My.Resources.App_Processing, Nothing)
                        ' These track the checkout currently open, so the Catch block can undo it
                        ' if signing fails partway.
                        Dim aPendingCheckin As CLSCHECKINCHECKOUT = Nothing
                        Dim pendingCheckRow As DataRow = Nothing
                        Dim strSignError As String = Nothing

                        Try
                            ' DocIDs (comma-separated) and DocNames_Log (♠-separated) are parallel
                            ' lists, and intFileCnt maps each ID to its name. For example, IDs
                            ' "A,B" with names "x.doc♠y.pdf" means only B is processed.
                            Dim strDocNamesArray() = objWFInstance.DocNames_Log.Split("♠").ToArray

                            Dim intFileCnt As Int16 = 0

                            For Each strDocID In (objWFInstance.DocIDs.Split(",")).ToList

                                If strDocNamesArray(intFileCnt).ToUpper(Cl_En).EndsWith(".PDF") Then
                                    Dim checktbl = New DataTable
                                    checktbl.Columns.Add("ID")
                                    checktbl.Columns.Add("NAME")
                                    checktbl.Columns.Add("PATH")
                                    checktbl.Columns.Add("SEID")
                                    checktbl.Columns.Add("OWNERID")

                                    Dim checkrow As DataRow = checktbl.NewRow
                                    checkrow("ID") = strDocID
                                    checkrow("NAME") = strDocNamesArray(intFileCnt)

                                    Dim aCheckin As New CLSCHECKINCHECKOUT(False, "", "")
                                    aCheckin.SETCHECKOUTPARAMETER(False, False, False)
                                    ' The check-in or undo that follows a successful checkout
                                    ' reuses this same CLSCHECKINCHECKOUT instance and row.
                                    Dim resultCheckout As Boolean = aCheckin.CHECKOUT(checkrow)

                                    If resultCheckout = True Then
                                        ' While blnGlbCheckRights is False, the flag is set and
                                        ' this document is skipped with neither signing nor
                                        ' check-in; later documents are then processed.
                                        If blnGlbCheckRights = False Then
                                            blnGlbCheckRights = True
                                            GoTo SkipCheckIn
                                        End If

                                        ' GetPath returns two parts separated by ">": part 0 is
                                        ' the storage path and part 1 the file path, cleaned by
                                        ' RemovePeriodFromFolderName. The temporary file is the
                                        ' user's temporary path plus the storage folder's own name
                                        ' plus the file name. For example, storage
                                        ' "D:\Store\F001\doc.pdf" gives folder "F001" and a file
                                        ' at temp path & "F001\doc.pdf".
                                        Dim strDocStoragePath = GetPath(strDocID, "N").Split(">")
                                        strDocStoragePath(1) = RemovePeriodFromFolderName(strDocStoragePath(1))
                                        Dim strFilePath = strDocStoragePath(1).ToString
                                        Dim strFolderPath = Path.GetDirectoryName(strDocStoragePath(0))
                                        If strFolderPath.Contains("\") = True Then strFolderPath = Path.GetFileName(strFolderPath)
                                        strFilePath = strFolderPath & "\" & Path.GetFileName(strFilePath)

                                        Dim strPdfFileName = (objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.TemporaryPath, Nothing) & strFilePath)

                                        checkrow("PATH") = strDocStoragePath(0)
                                        aPendingCheckin = aCheckin
                                        pendingCheckRow = checkrow

                                        'Loading an existing PDF file
                                        Dim pdf As New GdPicturePDF
                                        ' The PDF is opened with GdPicture only to test for
                                        ' encryption. An encrypted file has its checkout undone
                                        ' and is skipped before any signing.
                                        pdf.LoadFromFile(strPdfFileName, False)
                                        If pdf.IsEncrypted Then
                                            pdf.CloseDocument()
                                            aCheckin.UNDOCHECKOUT(checkrow, False)
                                            checktbl.Dispose()
                                            GoTo SkipCheckIn
                                        End If
                                        pdf.CloseDocument()
                                        ' The signature is built from the file's bytes using the
                                        ' first certificate's PFX and strEndUsrCertpwd. Visibility
                                        ' and position come from the selected transition, and the
                                        ' signature goes on the last page.
                                        Dim pdfsign As New PDFSign
                                        pdfsign.LoadPDFDocument(File.ReadAllBytes(strPdfFileName))
                                        pdfsign.DigitalSignatureCertificate = pdfsign.LoadCertificate(dtCert.Rows(0)("PFXFILE"), strEndUsrCertpwd)
                                        pdfsign.VisibleSignature = wfTrans.Find(Function(m) m.TRANSID = SelectedTransID).SIGNATUREVISIBILITY
                                        pdfsign.SignaturePage = pdfsign.DocumentProperties.NumberOfPages
                                        pdfsign.SignatureBasicPosition = wfTrans.Find(Function(m) m.TRANSID = SelectedTransID).SIGNATURELOCATION
                                        pdfsign.SignerContactInformation = ActiveSign.Rows(0)("CONTACTINFO").ToString
                                        pdfsign.SignedBy = dtCert.Rows(0)("COMMONNAME").ToString
                                        pdfsign.SignatureImage = ActiveSign.Rows(0)("IMAGEFILE")
                                        pdfsign.SignatureImagePosition = SignatureImageType.Left
                                        pdfsign.AppendSignature = True
                                        ' The signature text is built from the non-empty fields in
                                        ' a fixed order: common name, designation, company,
                                        ' contact, timestamp, custom text, joined with vbCrLf. For
                                        ' example, if only NAME and COMPANYNAME are set, the text
                                        ' is the certificate common name, a line break, then the
                                        ' company.
                                        Dim strSigneName As String = ""


                                        ' A non-empty NAME adds the certificate's COMMONNAME, not
                                        ' the NAME value itself.
                                        If ActiveSign.Rows(0)("NAME").ToString <> "" Then
                                            strSigneName = dtCert.Rows(0)("COMMONNAME").ToString
                                        End If

                                        If ActiveSign.Rows(0)("DESIGNATION").ToString <> "" Then
                                            If strSigneName = "" Then
                                                strSigneName = ActiveSign.Rows(0)("DESIGNATION").ToString
                                            Else
                                                strSigneName = strSigneName & vbCrLf & ActiveSign.Rows(0)("DESIGNATION").ToString

                                            End If
                                        End If

                                        If ActiveSign.Rows(0)("COMPANYNAME").ToString <> "" Then
                                            If strSigneName = "" Then
                                                strSigneName = ActiveSign.Rows(0)("COMPANYNAME").ToString
                                            Else
                                                strSigneName = strSigneName & vbCrLf & ActiveSign.Rows(0)("COMPANYNAME").ToString

                                            End If
                                        End If

                                        If ActiveSign.Rows(0)("CONTACTINFO").ToString <> "" Then
                                            If strSigneName = "" Then
                                                strSigneName = ActiveSign.Rows(0)("CONTACTINFO").ToString
                                            Else
                                                strSigneName = strSigneName & vbCrLf & ActiveSign.Rows(0)("CONTACTINFO").ToString

                                            End If
                                        End If

                                        If ActiveSign.Rows(0)("TIMESTAMP_FORMAT").ToString <> "" Then
                                            ' The stored format uses ♠ in place of spaces, so
                                            ' "dd/MM/yyyy♠HH:mm" becomes "dd/MM/yyyy HH:mm" before
                                            ' the current time is formatted with it.
                                            Dim strDateTimeFormat As String = ActiveSign.Rows(0)("TIMESTAMP_FORMAT").ToString.Replace("♠", " ")
                                            Dim strDateTime As String = Date.Now.ToString(strDateTimeFormat)

                                            If strSigneName = "" Then
                                                strSigneName = strDateTime
                                            Else
                                                strSigneName = strSigneName & vbCrLf & strDateTime

                                            End If
                                        End If

                                        If ActiveSign.Rows(0)("CUSTOMTEXT").ToString <> "" Then
                                            If strSigneName = "" Then
                                                strSigneName = ActiveSign.Rows(0)("CUSTOMTEXT").ToString
                                            Else
                                                strSigneName = strSigneName & vbCrLf & ActiveSign.Rows(0)("CUSTOMTEXT").ToString

                                            End If
                                        End If


                                        pdfsign.SignatureText = strSigneName
                                        ' The signed bytes overwrite the same temporary file that
                                        ' was loaded above.
                                        File.WriteAllBytes(strPdfFileName, pdfsign.ApplyDigitalSignature)
                                        Application.DoEvents()


                                        'process digsign document sign action
                                        Dim docs1 As New MelranexBL.MelranexWorkflow.Workflow
                                        ' The workflow's digitally-signed action for this document
                                        ' runs before the version is checked in.
                                        docs1.ActionWhenDocumentDigitallySigned(strDocID, strUserId)
                                        docs1.Dispose()

                                        'CheckIn Version

                                        Dim checkIntbl = New DataTable
                                        ' The check-in row carries NAME, PATH, ID, SIZE and OCR.
                                        ' The remaining columns are added but left empty here.
                                        Dim column As DataColumn() = New DataColumn(4) {}
                                        column(0) = New DataColumn("NAME", Type.[GetType]("System.String"))
                                        column(1) = New DataColumn("PATH", Type.[GetType]("System.String"))
                                        column(2) = New DataColumn("ID", Type.[GetType]("System.String"))
                                        column(3) = New DataColumn("SIZE", Type.[GetType]("System.Double"))
                                        column(4) = New DataColumn("OCR", Type.[GetType]("System.Double"))
                                        checkIntbl.Columns.AddRange(column)
                                        checkIntbl.Columns.Add("NOTES")
                                        checkIntbl.Columns.Add("SECTIONID")
                                        checkIntbl.Columns.Add("FLAGID")
                                        checkIntbl.Columns.Add("WFID")
                                        checkIntbl.Columns.Add("NOTIFYOWNER", Type.GetType("System.Boolean"))
                                        checkIntbl.Columns.Add("NOTIFYUSER", Type.GetType("System.Boolean"))
                                        checkIntbl.Columns.Add("NOTIFYUSERLIST", Type.GetType("System.String"))

                                        Dim crow As DataRow = checkIntbl.NewRow
                                        crow("NAME") = strDocNamesArray(intFileCnt)
                                        crow("ID") = strDocID
                                        crow("PATH") = strDocStoragePath(0)
                                        crow("OCR") = OCR.Unavailable
                                        ' SIZE is read from CONTAINER.FILESIZE for this file ID.
                                        crow("SIZE") = objDB.cmdExecuteScalar("SELECT FILESIZE FROM CONTAINER WHERE FILEID='" & SqlText(strDocID) & "'", False)

                                        ' The form-level version flag and the digital-signature
                                        ' note are set immediately before CHECKIN.
                                        blnCreateVersion = True
                                        strVersionNote = My.Resources.AppVerDigiSignature

                                        Dim result As Boolean = aCheckin.CHECKIN(crow, True, -1, False, CLSCHECKINCHECKOUT.VersionSaveAs.KeepOriginal)
                                        If result = True Then
                                            ' A signature log entry, tied to the certificate's
                                            ' CRID, is written only when the check-in succeeds.
                                            AddSignatureLog(strDocID, CertifyMethod.CertificateNotUsed, "", dtCert.Rows(0)("CRID"))
                                        End If

                                        checkIntbl.Dispose()
                                        crow = Nothing
' Both skip paths jump here, so the per-document cleanup below still runs.
SkipCheckIn:
                                    End If
                                    checkrow = Nothing
                                    checktbl.Dispose()
                                    aCheckin = Nothing
                                    ' Clearing the pending checkout after each document means the
                                    ' Catch block only ever undoes the document in progress.
                                    aPendingCheckin = Nothing
                                End If
                                ' The counter advances for every ID, PDF or not, which keeps the
                                ' names aligned with the IDs.
                                intFileCnt = intFileCnt + 1
                            Next

                            DefaultCursorSB()
                        Catch ex As Exception
                            ' A failure while signing is logged, the current document's checkout
                            ' is undone, and the step is neither delegated nor completed.
                            WriteLogError(Nothing, ex)
                            ' The error text is kept and shown only after Finally has closed the
                            ' wait dialog.
                            DefaultCursorSB()
                            strSignError = ex.Message
                            If aPendingCheckin IsNot Nothing Then
                                aPendingCheckin.UNDOCHECKOUT(pendingCheckRow, False)
                            End If
                        Finally
                            WaitDialogFormClose(False)
                        End Try

                        ' A signing error stops the save, so the step is neither delegated nor
                        ' completed.
                        If strSignError IsNot Nothing Then
                            XtraMessageBox.Show(Me, strSignError, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            wfAct.Dispose()
                            Exit Sub
                        End If

                    End If

                End If

                If chkDelegate.Checked = True Then

                    ' Delegation hands the process from the current user to the user selected in
                    ' cmbUser.
                    blnSuccess = wfAct.DelegateTaskTo(objCurInstanceDetails.ProcessID, strUserId, cmbUser.EditValue)

                Else
                    wfAct.ProcessID = objCurInstanceDetails.ProcessID
                    wfAct.ActionBy = strUserId
                    wfAct.TransID = SelectedTransID
                    wfAct.Comments = txtComments.Text.Trim
                    wfAct.AttachDocsID = ""
                    ' Entries that start with FL or FD and are exactly 10 characters long are kept
                    ' as they are. Any other entry is resolved to its path and replaced by the
                    ' result of CreateNewAttachmentFile. All entries are joined with commas, so
                    ' "FL00000001,X" becomes "FL00000001," followed by the new value for X.
                    For Each str As String In dvNextActionDocs.GetItemList.Split(",").ToList
                        If str <> "" Then
                            If (str.StartsWith("FL") Or str.StartsWith("FD")) AndAlso str.Length = 10 Then
                                If wfAct.AttachDocsID = "" Then
                                    wfAct.AttachDocsID = str
                                Else
                                    wfAct.AttachDocsID = wfAct.AttachDocsID & "," & str
                                End If
                            Else
                                Dim newfile As String = CreateNewAttachmentFile(dvNextActionDocs.GetPathByID(str))
                                If wfAct.AttachDocsID = "" Then
                                    wfAct.AttachDocsID = newfile
                                Else
                                    wfAct.AttachDocsID = wfAct.AttachDocsID & "," & newfile
                                End If
                            End If
                        End If
                    Next



                    ' For transitions that fire on first completion and lead to a step,
                    ' WF_GETUSERIDS resolves the next participants. If the current user is among
                    ' them, blnConfirmTransaction keeps the form open for the next step.
                    ' ResetInstance runs for every first-completion transition before the action
                    ' is saved.
                    If wfTrans.Find(Function(m) m.TRANSID = SelectedTransID).TRANSOCCURSWHEN = MelranexBL.TransOccursWhen.OnFirstCompletion Then
                        If wfTrans.Find(Function(m) m.TRANSID = SelectedTransID).MOVESTOSTEP <> "" Then
                            Dim strUserIDs = objDB.cmdExecuteScalar("SELECT DBO.WF_GETUSERIDS('" & SqlText(dvAttachNextParticipants.GetItemList) & "', NULL, " & objWFInstance.ProcessID & ")", False)
                            ' The IDs are split on commas and trimmed. For example, "U1, U2" with
                            ' current user "U2" matches.
                            If strUserIDs.ToString.Split(","c).Select(Function(s) s.Trim()).Contains(strUserId) Then
                                blnConfirmTransaction = True
                            End If
                        End If

                        ResetInstance()
                    End If

                    ' The action is saved as a part completion of the current step, together with
                    ' the current and next participant lists.
                    blnSuccess = wfAct.SaveUserAction(MelranexBL.WFAssignType.Next, objWFInstance.InstanceID, MelranexBL.WFCompletion_Cancel_Type.PartCompletion, objWFInstance.CurrentStep, dvAttachParticipants.GetItemList, dvAttachNextParticipants.GetItemList)


                End If
            Else
                blnSuccess = True
                XtraMessageBox.Show(Me, Message("W17"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ResetInstance()
            End If
            wfAct.Dispose()

            ' If the user continues into the next step, TransID is cleared and either the main
            ' view is refreshed and refocused (node mode) or the button is relabelled and FormLoad
            ' reruns. Otherwise the main view is refreshed or the dialog closes with OK.
            If blnSuccess = True Then
                If blnConfirmTransaction = True Then
                    TransID = Nothing
                    If blnforWFNode Then
                        btnSave.Text = My.Resources.ButtonCaptionSubmit
                        objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                        If objMain.gvActiveView.RowCount > 0 Then
                            ' LocateByDisplayText searches the INSTANCEID column from row 0 for
                            ' WFInstanceID, so the same instance stays focused after the refresh.
                            objMain.gvActiveView.FocusedRowHandle = objMain.gvActiveView.LocateByDisplayText(0, objMain.gvActiveView.Columns("INSTANCEID"), WFInstanceID)
                        End If
                    Else
                        btnSave.Text = My.Resources.ButtonCaptionOK
                        FormLoad()
                    End If
                Else
                    If blnforWFNode Then
                        objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                    Else
                        Me.DialogResult = DialogResult.OK

                    End If

                End If
            End If
        Catch ex As Exception
            ' Unexpected errors are only logged; no message is shown, and the form stays as it is.
            WriteLogError(Nothing, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Nothing becomes an empty string, and each single quote is doubled for use inside a quoted
    ''' SQL literal. For example, "a'b" becomes "a''b".
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return If(value, String.Empty).Replace("'", "''")
    End Function
End Class
