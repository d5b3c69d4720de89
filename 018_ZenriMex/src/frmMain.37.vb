Imports System.IO
Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars

''' <summary>
''' The main window's mail (through Outlook or Simple MAPI), internal links, the description of a
''' document or folder, documents from templates, appending one PDF to another, and the workflow
''' menu's commands (start, open a step, take or give back ownership, delegate, cancel).
''' </summary>
Partial Public Class frmMain

#Region " Mail "
    ''' <summary>A Simple MAPI message (MAPISendMail): subject, body, recipients and attachments as pointers to arrays.</summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Class MapiMessage
        Public reserved As Integer
        Public subject As String
        Public noteText As String
        Public messageType As String
        Public dateReceived As String
        Public conversationID As String
        Public flags As Integer
        Public originator As IntPtr
        Public recipCount As Integer
        Public recips As IntPtr
        Public fileCount As Integer
        Public files As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Class MapiFileDesc
        Public reserved As Integer
        Public flags As Integer
        Public position As Integer = -1
        Public path As String
        Public name As String
        Public type As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Class MapiRecipDesc
        Public reserved As Integer
        Public recipClass As Integer
        Public name As String
        Public address As String
        Public eIDSize As Integer
        Public entryID As IntPtr
    End Class

    ''' <summary>
    ''' Hands a mail to the default mail program through Simple MAPI, shown for editing before it
    ''' goes: to and copied to the addresses given (";" between them), with the attachments
    ''' (m_attachments when none are given), body and subject. False when the mail program refused it or none is there.
    ''' </summary>
    Public Function SendMailUsingSimpleMapi(Optional ByVal strTo As String = "", Optional ByVal strCC As String = "", Optional ByVal strBody As String = "", Optional ByVal strSubject As String = "", Optional ByVal lstAttachments As List(Of String) = Nothing) As Boolean
        Dim blocks As New List(Of IntPtr)
        Try
            If lstAttachments Is Nothing Then lstAttachments = If(m_attachments, New List(Of String))
            Dim msg As New MapiMessage With {.subject = strSubject, .noteText = strBody}
            Dim recips As New List(Of Object)
            For Each a As String In If(strTo, "").Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                recips.Add(New MapiRecipDesc With {.recipClass = MAPI_TO, .name = a.Trim, .address = "SMTP:" & a.Trim})
            Next
            For Each a As String In If(strCC, "").Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                recips.Add(New MapiRecipDesc With {.recipClass = MAPI_CC, .name = a.Trim, .address = "SMTP:" & a.Trim})
            Next
            If recips.Count > 0 Then
                msg.recipCount = recips.Count
                msg.recips = ToBlock(recips, GetType(MapiRecipDesc), blocks)
            End If
            If lstAttachments.Count > 0 Then
                msg.fileCount = lstAttachments.Count
                msg.files = ToBlock(lstAttachments.Select(Function(f) CObj(New MapiFileDesc With {.path = f, .name = IO.Path.GetFileName(f)})).ToList, GetType(MapiFileDesc), blocks)
            End If
            Dim intResult As Integer = MAPISendMail(IntPtr.Zero, Me.Handle, msg, MAPI_LOGON_UI Or MAPI_DIALOG, 0)
            If intResult > 1 Then WriteLog("MAPISendMail: error " & intResult)
            Return intResult <= 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        Finally
            For Each p As IntPtr In blocks
                Marshal.FreeHGlobal(p)
            Next
            m_attachments = Nothing
        End Try
    End Function

    ''' <summary>An array of MAPI structures in unmanaged memory (freed by the caller through blocks).</summary>
    Private Shared Function ToBlock(ByVal items As List(Of Object), ByVal type As Type, ByVal blocks As List(Of IntPtr)) As IntPtr
        Dim intSize As Integer = Marshal.SizeOf(type)
        Dim p As IntPtr = Marshal.AllocHGlobal(intSize * items.Count)
        blocks.Add(p)
        For i As Integer = 0 To items.Count - 1
            Marshal.StructureToPtr(items(i), New IntPtr(p.ToInt64 + i * intSize), False)
        Next
        Return p
    End Function

    ''' <summary>
    ''' A new Outlook mail, shown to the user: the subject, the body (HTML) above the user's own
    ''' signature, and the attachments given (else those in m_attachments). False when Outlook is not there.
    ''' </summary>
    Public Function CreateEmailWithSignatureAndAttachments(ByVal strSubject As String, ByVal strHtmlBody As String, Optional ByVal lstAttachments As List(Of String) = Nothing) As Boolean
        Try
            Dim app As Object = CreateObject("Outlook.Application")
            Dim mail As Object = app.CreateItem(0)
            mail.Subject = strSubject
            mail.Display(False)
            ' Shown once, the mail holds the user's signature; the body goes before it.
            mail.HTMLBody = strHtmlBody & CStr(mail.HTMLBody)
            If lstAttachments Is Nothing Then lstAttachments = m_attachments
            If lstAttachments IsNot Nothing Then
                For Each strFile As String In lstAttachments
                    mail.Attachments.Add(strFile)
                Next
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        Finally
            m_attachments = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Internal links to vault items (id -> name): "dvrl://" and the id, which the client opens.
    ''' For a mail the result is the HTML of the links; else the HTML clipboard format of the links,
    ''' then "♠", then the links as plain text, one a line.
    ''' </summary>
    Public Function SetDVRLTextToClipBoard(ByVal hstLinks As Hashtable, ByVal blnEmail As Boolean) As String
        Dim sbHtml As New System.Text.StringBuilder
        Dim sbText As New System.Text.StringBuilder
        For Each entry As DictionaryEntry In hstLinks
            Dim strUrl As String = "dvrl://" & IO.Path.GetFileName(CStr(entry.Key)).Trim
            sbHtml.Append("<a href='").Append(strUrl).Append("'>").Append(Net.WebUtility.HtmlEncode(CStr(entry.Value))).Append("</a><br>")
            sbText.Append(CStr(entry.Value)).Append(" ").AppendLine(strUrl)
        Next
        If blnEmail Then Return sbHtml.ToString & "♠" & sbText.ToString
        Const strHeader As String = "Version:0.9" & vbCrLf & "StartHTML:{0:0000000000}" & vbCrLf & "EndHTML:{1:0000000000}" & vbCrLf & "StartFragment:{2:0000000000}" & vbCrLf & "EndFragment:{3:0000000000}" & vbCrLf
        Dim strPre As String = "<HTML><BODY><!--StartFragment-->"
        Dim strPost As String = "<!--EndFragment--></BODY></HTML>"
        Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim intHeader As Integer = String.Format(strHeader, 0, 0, 0, 0).Length
        Dim intStartFragment As Integer = intHeader + enc.GetByteCount(strPre)
        Dim intEndFragment As Integer = intStartFragment + enc.GetByteCount(sbHtml.ToString)
        Dim intEnd As Integer = intEndFragment + enc.GetByteCount(strPost)
        Return String.Format(strHeader, intHeader, intEnd, intStartFragment, intEndFragment) & strPre & sbHtml.ToString & strPost & "♠" & sbText.ToString
    End Function
#End Region

#Region " Description, templates, PDF "
    ''' <summary>
    ''' Edit Description: the description of the focused document or folder of the grid, changed by
    ''' a user who may overwrite it; the grid shows the new text.
    ''' </summary>
    Private Sub ChangeDescGrid()
        If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 Then Exit Sub
        Dim strId As String = CStr(gvActiveView.GetFocusedRowCellValue("ID") & "")
        If strId = "DR" Then strId = IO.Path.GetFileName(CStr(gvActiveView.GetFocusedRowCellValue("PATH")))
        If Not (strId.StartsWith("FL") OrElse strId.StartsWith("FD")) Then Exit Sub
        If Not FileFolderRight(CStr(gvActiveView.GetFocusedRowCellValue("SEID") & ""), CStr(gvActiveView.GetFocusedRowCellValue("OWNERID") & ""), MainModule.RIGHT.OVERWRITEANDDELETE, strId) Then
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim strOld As String = CStr(gvActiveView.GetFocusedRowCellValue("DESCRIPTION") & "")
        Dim strNew As String = DevExpress.XtraEditors.XtraInputBox.Show(CStr(gvActiveView.GetFocusedRowCellValue("NAME") & ""), strDVTitleClient, strOld)
        If strNew Is Nothing OrElse strNew = strOld Then Exit Sub
        If strId.StartsWith("FD") Then
            objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERDESC=@DESC, FOLDERMODIFIEDDATE=CURRENT_TIMESTAMP WHERE FOLDERID=@ID", New ArrayList From {"DESC", "ID"}, New ArrayList From {strNew, strId})
        Else
            objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEDESC=@DESC, FILEMODIFIEDDATE=CURRENT_TIMESTAMP WHERE FILEID=@ID", New ArrayList From {"DESC", "ID"}, New ArrayList From {strNew, strId})
        End If
        gvActiveView.SetFocusedRowCellValue("DESCRIPTION", strNew)
        If dsInfo.Tables.Contains("GENERAL") Then dsInfo.Tables.Remove("GENERAL")
        If PnlBottom.Visible Then TabInformation(TabInfo.SelectedTabPage.Name, "")
    End Sub

    ''' <summary>A document made from a template (its copy in the user's temporary folder) opens in its program.</summary>
    Private Sub OpenTemplateDocument(ByVal strPath As String)
        If String.IsNullOrEmpty(strPath) OrElse Not IO.File.Exists(strPath) Then Exit Sub
        Process.Start(New ProcessStartInfo(strPath) With {.UseShellExecute = True})
    End Sub

    ''' <summary>
    ''' Appends the pages of one PDF of the vault (strSourceId) to another (the target, its id path,
    ''' security id and owner), which gets them as a new version; the user needs the right to make
    ''' versions of the target and to read the source.
    ''' </summary>
    Public Sub AppendPDFFile(ByVal blnFromDrop As Boolean, ByVal strSourceId As String, ByVal strTargetPath As String, ByVal strSEID As String, ByVal strOwnerId As String)
        Try
            Dim strTargetId As String = IO.Path.GetFileName(CStr(strTargetPath))
            strSourceId = IO.Path.GetFileName(strSourceId)
            If strTargetId = strSourceId Then Exit Sub
            If Not FileFolderRight(strSEID, strOwnerId, MainModule.RIGHT.CREATEVERSION, strTargetId) OrElse Not FileFolderRight(strSourceId, MainModule.RIGHT.READ) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If IsCheckOut(strTargetId) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A590"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim strTargetName As String = CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strTargetId))
            Dim strSourceName As String = CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strSourceId))
            If blnFromDrop AndAlso DevExpress.XtraEditors.XtraMessageBox.Show(Me, strSourceName & " -> " & strTargetName, strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then Exit Sub
            Dim msTarget As New MemoryStream, msSource As New MemoryStream, msMerged As New MemoryStream
            If Not DownloadFile(strTargetName, strTargetId, False, False, msTarget, False, False) OrElse Not DownloadFile(strSourceName, strSourceId, False, False, msSource, False, False) Then Exit Sub
            msTarget.Position = 0 : msSource.Position = 0
            Using pdf As New DevExpress.Pdf.PdfDocumentProcessor
                pdf.LoadDocument(msTarget)
                pdf.AppendDocument(msSource)
                pdf.SaveDocument(msMerged, Nothing)
            End Using
            Dim intPages As Integer = 0
            msMerged.Position = 0
            Dim thumb As Byte() = createthumbnailDevexpressFileStream(msMerged, WT, HT, intPages, 1)
            objDB.storeProcedureNonQuery("IMPORTNEWFILEVERSION", New ArrayList From {"SRCFILEID", "CURRENTUSER", "SAVEASEXTNAME", "SAVEASDOCUMENT", "THUMB", "PGCOUNT", "VERNOTE"},
                                         New ArrayList From {strTargetId, strUserId, strTargetName, msMerged.ToArray, If(thumb Is Nothing, CObj(DBNull.Value), thumb), intPages, strSourceName & " appended"})
            AddEvent(strTargetId, AuditEvent.VersionChanged, strSourceName, AuditAccess.Access)
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region


#Region " Documents split out of a PDF "
    ''' <summary>
    ''' A document split or extracted out of a PDF (a local file) becomes a row of the paste table
    ''' (dsFile CONTAINER) to be imported into a folder (strFolderIdPath): named strFileName, with
    ''' the original's profile (strProfId); the import (clsFile.Import) then adds it.
    ''' </summary>
    Public Sub Fillcontainer_tiff(ByVal strFolderIdPath As String, ByVal strFilePath As String, ByVal strFileName As String, ByVal strProfName As String, ByVal strVersionNote As String, ByVal strProfId As String)
        If dsFile Is Nothing OrElse Not dsFile.Tables.Contains("CONTAINER") OrElse Not IO.File.Exists(strFilePath) Then Exit Sub
        clsFile.strFolderHeaderIDPath = strFolderIdPath
        Dim dr As DataRow = dsFile.Tables("CONTAINER").NewRow
        dr("FILEID") = ""
        dr("FILENAME") = strFileName
        dr("FILESIZE") = New IO.FileInfo(strFilePath).Length
        dr("FOLDERID") = IO.Path.GetFileName(strFolderIdPath)
        dr("VERSIONNOTE") = strVersionNote
        If Not String.IsNullOrEmpty(strProfId) Then dr("PROFID") = strProfId
        dr("PARENTFOLDERPATH") = "\File"
        dr("PARENTFOLDERIDPATH") = "\File"
        dr("SFILEPATH") = strFilePath
        dr("DESTINATIONFILEPATH") = strFolderIdPath
        dr("FILEFOLDER") = "DF"
        dsFile.Tables("CONTAINER").Rows.Add(dr)
    End Sub

    ''' <summary>The index values of the original (dtValues: PROFILEID, PROPERTYID, PROPERTYVALUE) go with a document split out of it (strFilePath).</summary>
    Public Sub Fillproperties_tiff(ByVal dtValues As DataTable, ByVal strFilePath As String)
        If dsFile Is Nothing OrElse Not dsFile.Tables.Contains("FILEPROPERTIES") OrElse dtValues Is Nothing OrElse Not dtValues.Columns.Contains("PROPERTYID") Then Exit Sub
        For Each drValue As DataRow In dtValues.Rows
            If IsDBNull(drValue("PROPERTYID")) Then Continue For
            Dim dr As DataRow = dsFile.Tables("FILEPROPERTIES").NewRow
            dr("PROPERTYID") = drValue("PROPERTYID")
            If dtValues.Columns.Contains("PROPERTYVALUE") Then dr("PROPERTYVALUE") = drValue("PROPERTYVALUE")
            If dtValues.Columns.Contains("PROFILEID") Then dr("PROFILEID") = drValue("PROFILEID")
            dr("SFILEPATH") = strFilePath
            dr("PARENTFOLDERPATH") = "\File"
            dsFile.Tables("FILEPROPERTIES").Rows.Add(dr)
        Next
    End Sub
#End Region

#Region " Workflow menu "
    ''' <summary>
    ''' The workflow menu's items (built by GenerateWorkMenu; their tag says what they do): a
    ''' workflow's id starts it on the selected documents; OPENSTEP opens the current step and a
    ''' transition's id opens the step to take that action; TAKEOWNERSHIP and SURRENDEROWNERSHIP
    ''' lock and free the workflow for the user; DELEGATE hands the step on; CANCELWF cancels the
    ''' focused document's workflow, CANCELMWF those of all selected documents.
    ''' </summary>
    Private Sub WFItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            Dim strTag As String = CStr(e.Item.Tag & "")
            If strTag = "" OrElse strTag = "DISABLED" Then Exit Sub
            Dim intInstance As Integer = 0
            If gvActiveView IsNot Nothing AndAlso gvActiveView.FocusedRowHandle >= 0 Then
                Dim objInst As Object = If(gvActiveView.Columns("WFINSTANCEID") IsNot Nothing, gvActiveView.GetFocusedRowCellValue("WFINSTANCEID"), gvActiveView.GetFocusedRowCellValue("INSTANCEID"))
                If objInst IsNot Nothing AndAlso IsNumeric(objInst) Then intInstance = CInt(objInst)
            End If
            Select Case strTag
                Case "OPENSTEP"
                    Using frm As New frmWFProcessEx(intInstance, Nothing)
                        frm.ShowDialog(Me)
                    End Using
                Case "TAKEOWNERSHIP", "SURRENDEROWNERSHIP"
                    Dim blnTake As Boolean = strTag = "TAKEOWNERSHIP"
                    objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCELOCK=@LOCK, INSTANCELOCKBY=@BY WHERE INSTANCEID=@ID",
                                             New ArrayList From {"LOCK", "BY", "ID"}, New ArrayList From {blnTake, If(blnTake, CObj(strUserId), DBNull.Value), intInstance})
                Case "DELEGATE"
                    Using frm As New frmWFDelegateTask(intInstance)
                        frm.ShowDialog(Me)
                    End Using
                Case "CANCELWF"
                    CancelWorkflow(intInstance)
                Case "CANCELMWF"
                    For Each intRow As Integer In gvActiveView.GetSelectedRows()
                        Dim objInst As Object = gvActiveView.GetRowCellValue(intRow, "WFINSTANCEID")
                        If objInst IsNot Nothing AndAlso IsNumeric(objInst) AndAlso CInt(objInst) <> 0 Then CancelWorkflow(CInt(objInst), False)
                    Next
                Case Else
                    If IsNumeric(strTag) AndAlso intInstance = 0 AndAlso Not strTag.StartsWith("0") Then
                        InitiateWorkflow(CInt(strTag))
                    Else
                        Using frm As New frmWFProcessEx(intInstance, strTag)
                            frm.ShowDialog(Me)
                        End Using
                    End If
            End Select
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a workflow on the grid's selected documents: a new run (WFINSTANCEMASTER) at the
    ''' workflow's first step (the step no transition leads to), its first pass assigned to that
    ''' step's participants, the documents marked as in it.
    ''' </summary>
    Private Sub InitiateWorkflow(ByVal intWFID As Integer)
        Dim lstDocs As New List(Of String)
        For Each intRow As Integer In gvActiveView.GetSelectedRows()
            Dim strId As String = CStr(gvActiveView.GetRowCellValue(intRow, "ID") & "")
            If strId.StartsWith("FL") Then lstDocs.Add(strId)
        Next
        If lstDocs.Count = 0 Then Exit Sub
        Dim dtStep As DataTable = DbTable("SELECT S.STEPID, S.PARTICIPANTS, S.DUEDAYS FROM WFSTEPS S WHERE S.WFID=@P0 AND NOT EXISTS (SELECT 1 FROM WFSTEPTRANSITIONS T WHERE T.MOVESTOSTEP=S.STEPID) ORDER BY S.STEPID", intWFID)
        If dtStep.Rows.Count = 0 Then dtStep = DbTable("SELECT STEPID, PARTICIPANTS, DUEDAYS FROM WFSTEPS WHERE WFID=@P0 ORDER BY STEPID", intWFID)
        If dtStep.Rows.Count = 0 Then Exit Sub
        Dim drStep As DataRow = dtStep.Rows(0)
        objDB.BeginTran()
        Try
            Dim intInstance As Integer = CInt(DbScalar("SELECT COALESCE(MAX(INSTANCEID),0)+1 FROM WFINSTANCEMASTER"))
            Dim intDueDays As Integer = If(IsDBNull(drStep("DUEDAYS")), 0, CInt(drStep("DUEDAYS")))
            objDB.cmdExecuteNonQuery("INSERT INTO WFINSTANCEDDETAILS (INSTANCEID, STEPID, PREVPROCESSID, PARTICIPANTS, ASSIGNEDDATE, DUEDATE, COMPLETED) VALUES (@ID, @STEP, 0, @PART, CURRENT_TIMESTAMP, @DUE, 0)",
                                     New ArrayList From {"ID", "STEP", "PART", "DUE"}, New ArrayList From {intInstance, drStep("STEPID"), drStep("PARTICIPANTS"), If(intDueDays > 0, CObj(Now.AddDays(intDueDays)), DBNull.Value)})
            Dim intProcess As Integer = CInt(DbScalar("SELECT MAX(PROCESSID) FROM WFINSTANCEDDETAILS WHERE INSTANCEID=@P0", intInstance))
            objDB.cmdExecuteNonQuery("INSERT INTO WFINSTANCEMASTER (INSTANCEID, WFID, PROCESSID, CURRENTSTEP, DOCIDS, INITIATEDBY, INITIATEDATE, TRIGGERTYPE, COMPLETED, CANCELLED) VALUES (@ID, @WF, @PROC, @STEP, @DOCS, @BY, CURRENT_TIMESTAMP, 0, 0, 0)",
                                     New ArrayList From {"ID", "WF", "PROC", "STEP", "DOCS", "BY"}, New ArrayList From {intInstance, intWFID, intProcess, drStep("STEPID"), String.Join(",", lstDocs), strUserId})
            ' the names the run was started with, which its history and documents list read
            Dim strDocNames As String = String.Join("♠", lstDocs.Select(Function(d) CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", d) & "")))
            objDB.cmdExecuteNonQuery("INSERT INTO WFINSTANCEMASTER_LOG (INSTANCEID, WFNAME, INITIATEDATE, INITIATEDBY, DOCIDS, DOCNAMES) SELECT @ID, WFNAME, CURRENT_TIMESTAMP, @BY, @DOCS, @NAMES FROM WFMASTER WHERE WFID=@WF",
                                     New ArrayList From {"ID", "BY", "DOCS", "NAMES", "WF"}, New ArrayList From {intInstance, strUserName, String.Join(",", lstDocs), strDocNames, intWFID})
            For Each strDoc As String In lstDocs
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET WFINSTANCEID=@ID WHERE FILEID=@DOC", New ArrayList From {"ID", "DOC"}, New ArrayList From {intInstance, strDoc})
            Next
            objDB.CommitTran()
            For Each strDoc As String In lstDocs
                AddEvent(strDoc, AuditEvent.WFInitiate, "", AuditAccess.Access)
            Next
        Catch
            objDB.RollbackTran()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Cancels a running workflow after the user confirms it and gives the reason: the run is
    ''' marked cancelled by the user and its documents leave it.
    ''' </summary>
    Public Sub CancelWorkflow(ByVal intInstanceId As Integer, Optional ByVal blnRefresh As Boolean = True)
        If intInstanceId = 0 Then Exit Sub
        Dim strReason As String = DevExpress.XtraEditors.XtraInputBox.Show(My.Resources.WF_cancelWf, strDVTitleClient, "")
        If strReason Is Nothing Then Exit Sub
        Using objWF As New MelranexBL.MelranexWorkflow.WFInstance(intInstanceId)
            objWF.CancelledBy = strUserId
            objWF.CancellationType = MelranexBL.WFCompletion_Cancel_Type.PartCompletion
            objWF.Comments = strReason
            objWF.CancelledWorkflow()
            For Each strDoc As String In objWF.DocIDs.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET WFINSTANCEID=NULL WHERE FILEID=@DOC AND WFINSTANCEID=@ID", New ArrayList From {"DOC", "ID"}, New ArrayList From {strDoc.Trim, intInstanceId})
                AddEvent(strDoc.Trim, AuditEvent.WFCancel, strReason, AuditAccess.Access)
            Next
        End Using
        If blnRefresh Then mnuRefresh_ItemClick(Nothing, Nothing)
    End Sub
#End Region

End Class
