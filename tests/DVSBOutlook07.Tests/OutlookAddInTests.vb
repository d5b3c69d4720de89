Imports System.IO
Imports Outlook = Microsoft.Office.Interop.Outlook

' The Outlook add-in (006) started by the Office stand-in as Outlook 2010, on DVSBTEST (DB_NAME;
' DB_PASSWORD, default masterkey): the seeded administrator UR0001 is logged in (HKCU
' Software\Melranex\DVSB, LIn) and a process named dvClient (a copy of sleep) stands for the
' running client. The vault folder "Outlook06 Files\Mail" holds "Terms.txt". Outlook and the add-in
' are started once, as VSTO loads an add-in once per process.
Partial Public Class OutlookAddInTests
    Implements IDisposable

    Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "DVSBOutlook07.Tests")
    ReadOnly client As Process
    Shared app As Outlook.Application
    Shared addin As DVSBOutlook07.ThisAddIn
    Dim strPick As String

    Public Sub New()
        If addin Is Nothing AndAlso Directory.Exists(Work) Then Directory.Delete(Work, True)
        AddInSession.Prepare(Work)
        For Each strSql As String In {"DELETE FROM CONTAINER WHERE FOLDERID STARTING WITH 'FDO6'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID STARTING WITH 'FDO6'",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG, SECURITYID) VALUES ('FDO6000001', 'Outlook06 Files', NULL, 'UR0001', 'N', 'SE00000000')",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDO6000002', 'Mail', 'FDO6000001', 'UR0001', 'N')"}
            DVCommon.ModMain.objDB.cmdExecuteNonQuery(strSql)
        Next
        DVCommon.ModMain.objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG) VALUES ('FLO6000001', 'Terms.txt', 'FDO6000002', 'UR0001', 9, 1, @DOC, 0, 'N', 0)",
                                                  New ArrayList From {"DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("our terms")})
        client = AddInSession.StartClient(Work)
        If addin Is Nothing Then
            app = New Outlook.Application(Path.Combine(Work, "Store"), "Test User", "test.user@example.com", "14.0.0.0")
            addin = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBOutlook07.ThisAddIn)(app)
        End If
        AddHandler Application.Idle, AddressOf AnswerVaultPicker
    End Sub

    ''' <summary>A mail as Outlook keeps it (a .msg file in the folder), with one attachment when a name is given.</summary>
    Private Shared Function NewMail(ByVal folder As String, ByVal subject As String, ByVal attachmentName As String) As String
        Dim file As String = Path.Combine(folder, subject & ".msg")
        Using email As New MsgKit.Email(New MsgKit.Sender("sender@example.com", "A Sender"), subject)
            email.Recipients.AddTo("test.user@example.com", "Test User")
            email.BodyText = subject
            Using data As New MemoryStream(Text.Encoding.UTF8.GetBytes("the order"))
                If attachmentName IsNot Nothing Then email.Attachments.Add(data, attachmentName)
                email.Save(file)
            End Using
        End Using
        Return file
    End Function

    ''' <summary>The vault picker gets strPick (folders and document names with "\" between) and OK.</summary>
    Private Sub AnswerVaultPicker(ByVal sender As Object, ByVal e As EventArgs)
        For Each dlg As Openvault.frmOpenvault In Application.OpenForms.OfType(Of Openvault.frmOpenvault)().Where(Function(f) f.Visible AndAlso f.Tag Is Nothing).ToArray()
            dlg.Tag = "answered"
            Dim tree As TreeView = dlg.Controls.OfType(Of TreeView)().First()
            Dim node As TreeNode = tree.Nodes(0)
            For Each strName As String In strPick.Split("\"c)
                node.Expand()
                node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = strName)
            Next
            tree.SelectedNode = node
            dlg.btnOk.PerformClick()
        Next
    End Sub

    ' A new mail's "Attach from" button: the document picked in the vault is fetched and
    ' attached to the mail.
    <Fact>
    Public Sub AttachFromTheVault_AttachesThePickedDocumentToTheNewMail()
        Dim drafts As Outlook.MAPIFolder = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        Dim draft As New Outlook.MailItem(NewMail(drafts.FolderPath, "Offer", Nothing), drafts)
        draft.Display()
        addin.CustomUI.Load("Microsoft.Outlook.Mail.Compose", app.ActiveInspector())
        strPick = "Outlook06 Files\Mail\Terms.txt"
        addin.CustomUI.Control("btnAttachFiles").Click()
        Assert.Equal(1, draft.Attachments.Count)
        Assert.Equal("Terms.txt", draft.Attachments(1).FileName)
        Dim saved As String = Path.Combine(Work, "copy.txt")
        draft.Attachments(1).SaveAsFile(saved)
        Assert.Equal("our terms", File.ReadAllText(saved))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.Idle, AddressOf AnswerVaultPicker
        If Not client.HasExited Then client.Kill()
    End Sub
End Class
