Imports System.IO
Imports Xunit
Imports Outlook = Microsoft.Office.Interop.Outlook

' The main window's Outlook jobs, with the user's Outlook running (the stand-in of stubs/Office, which
' the client's CreateObject("Outlook.Application") gives): mails selected in Outlook and dropped on the
' grid are filed as .msg documents into the folder shown; E-mail of two documents (a new user
' mails with Outlook) shows a new Outlook mail with both attached, kept in Outlook's Drafts.
Public Class MainTests_F_Outlook

    ''' <summary>Outlook running on a store of its own, with the user's mails.</summary>
    Private Shared Function StartOutlook() As Outlook.Application
        Return New Outlook.Application(Path.Combine(Path.GetTempPath(), "MainTestsF", Guid.NewGuid.ToString("N")), "Test User", "test.user@example.com")
    End Function

    ''' <summary>A mail arriving in Outlook's Inbox (a .msg as Outlook keeps it, with an attachment).</summary>
    Private Shared Function Arrive(ByVal app As Outlook.Application, ByVal strSubject As String, ByVal strAttachment As String) As Outlook.MailItem
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "MainTestsF", Guid.NewGuid.ToString("N") & ".msg")
        Using mail As New MsgKit.Email(New MsgKit.Sender("sender@example.com", "A Sender"), strSubject)
            mail.Recipients.AddTo("test.user@example.com", "Test User")
            mail.BodyText = strSubject & " body"
            Using data As New MemoryStream(Text.Encoding.UTF8.GetBytes(strAttachment & " content"))
                mail.Attachments.Add(data, strAttachment)
                mail.Save(strFile)
            End Using
        End Using
        Return app.Deliver(strFile)
    End Function

    ''' <summary>Outlook's drag of items or attachments: their names (FILEGROUPDESCRIPTORW: a count, then 592-byte records, the name at byte 72).</summary>
    Private Shared Function Descriptor(ByVal ParamArray names() As String) As MemoryStream
        Dim bytes As Byte() = New Byte(4 + names.Length * 592 - 1) {}
        BitConverter.GetBytes(names.Length).CopyTo(bytes, 0)
        For i As Integer = 0 To names.Length - 1
            Text.Encoding.Unicode.GetBytes(names(i)).CopyTo(bytes, 4 + i * 592 + 72)
        Next
        Return New MemoryStream(bytes)
    End Function

    <Fact>
    Public Sub TwoMailsDroppedFromOutlookOnTheGridAreFiledAsMsgDocuments()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim app As Outlook.Application = StartOutlook()
            Dim strSubjects As String() = {Unique("Order"), Unique("Invoice")}
            For Each strSubject As String In strSubjects
                app.ActiveExplorer().AddToSelection(Arrive(app, strSubject, strSubject & ".txt"))
            Next
            Dim strCab As String = NewCabinet(Unique("Mails"))
            ShowFolder(frm, strCab)
            ' Outlook's drag of the selected mails: their names, no single stream for them
            Dim data As New DataObject
            data.SetData("FileGroupDescriptorW", Descriptor(strSubjects.Select(Function(s) s & ".msg").ToArray))
            data.SetData("FileContents", Nothing)
            ' the import dialog the drop opens lists both mails; Import files them into the folder dropped on
            Dim listed As New List(Of String)
            OnDialog("frmAddFileFolder") = Later(Sub(f)
                                                     Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                                     listed.AddRange(dlg.dsTree.Tables("SOURCE").Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString))
                                                     dlg.cmdImport.PerformClick()
                                                     If Not dlg.IsDisposed AndAlso dlg.Visible Then dlg.DialogResult = DialogResult.Cancel
                                                 End Sub)
            Dim grid As Control = frm.gvActiveView.GridControl
            Dim pt As Drawing.Point = grid.PointToScreen(New Drawing.Point(10, grid.Height - 10))
            GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DragEventArgs(data, 0, pt.X, pt.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
            Assert.Equal(strSubjects.Select(Function(s) s & ".msg").OrderBy(Function(s) s), listed.OrderBy(Function(s) s))
            For Each strSubject As String In strSubjects
                Dim content As Byte() = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", New ArrayList From {"F", "N"}, New ArrayList From {strCab, strSubject & ".msg"}, True), Byte())
                Using ms As New MemoryStream(content), msg As New MsgReader.Outlook.Storage.Message(ms)
                    Assert.Equal(strSubject, msg.Subject)
                End Using
            Next
            ' the mails stay in Outlook
            Assert.Equal(2, app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items.Count)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    ''' <summary>An attachment of the selected mail dragged to the desktop drop target: only the attachment is offered for import and filed.</summary>
    <Fact>
    Public Sub AnAttachmentDroppedFromOutlookOnTheDropTargetIsFiledAlone()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim drop As ZenriMex.frmDropFolder = CType(GetType(ZenriMex.frmMain).GetField("frmdrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), ZenriMex.frmDropFolder)
        Try
            Dim app As Outlook.Application = StartOutlook()
            Dim strName As String = Unique("terms") & ".txt"
            app.ActiveExplorer().AddToSelection(Arrive(app, Unique("Order"), strName))
            Dim strCab As String = NewCabinet(Unique("Attachments"))
            Dim listed As New List(Of String)
            MainTests_E_Drop.OnImportDialog("\" & strCab, "Attachments", listed)
            Dim data As New DataObject
            data.SetData("FileGroupDescriptorW", Descriptor(strName))
            data.SetData("FileContents", New MemoryStream(Text.Encoding.UTF8.GetBytes(strName & " content")))
            GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(drop, {New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy, DragDropEffects.Copy)})
            Assert.Equal({strName}, listed)
            Assert.Equal(strName & " content", Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", strCab, "N", strName))
        Finally
            drop.Dispose()
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub EmailOfTwoDocumentsPutsOneOutlookDraftWithBothAttached()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim app As Outlook.Application = StartOutlook()
            Dim strCab As String = NewCabinet(Unique("Mail"))
            Dim docs As String() = {Unique("offer") & ".txt", Unique("terms") & ".txt"}
            For Each strDoc As String In docs
                NewDocument(strCab, strDoc, "the " & strDoc)
            Next
            ShowFolder(frm, strCab)
            SelectRows(frm, docs)
            ' Were the mail not handed to Outlook, the client's own mail window would open instead: closed, the test fails.
            OnDialog("frmEmailTemplate_Client") = Sub(f) f.Close()
            frm.mnuEmail.PerformClick()
            ' the mail shown is kept in Outlook's Drafts, where the user finds it
            Dim strDraft As String = Directory.GetFiles(app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts).FolderPath, "*.eml").Single
            Dim draft As MsgReader.Mime.Message = MsgReader.Mime.Message.Load(New FileInfo(strDraft))
            Assert.Equal(String.Join(", ", docs), draft.Headers.Subject)
            Assert.Equal(docs, draft.Attachments.Select(Function(a) a.FileName))
            Assert.Equal(docs.Select(Function(d) "the " & d), draft.Attachments.Select(Function(a) Text.Encoding.UTF8.GetString(a.Body)))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
