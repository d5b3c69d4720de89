Imports Microsoft.Win32
Imports Xunit

' frmMain's e-mail of documents through the user's mail program: with the setting "e-mail
' using" Simple MAPI, the File menu's E-mail item hands the selected documents to MAPISendMail, which the
' Simple MAPI stand-in (stubs/MAPI32) writes as an .eml into the outbox folder the Mail settings name.
Public Class MainTests_D_Mail

    ''' <summary>The attachments of an .eml (MIME, base64 parts): file name -> content.</summary>
    Private Shared Function Attachments(ByVal strEml As String) As Dictionary(Of String, Byte())
        Dim result As New Dictionary(Of String, Byte())
        Dim strBoundary As String = Text.RegularExpressions.Regex.Match(strEml, "boundary=""([^""]+)""").Groups(1).Value
        For Each strPart As String In strEml.Split(New String() {"--" & strBoundary}, StringSplitOptions.None)
            Dim m = Text.RegularExpressions.Regex.Match(strPart, "filename=""([^""]+)""")
            If Not m.Success Then Continue For
            Dim strBody As String = strPart.Substring(strPart.IndexOf(vbCrLf & vbCrLf) + 4).Replace(vbCrLf, "")
            result(m.Groups(1).Value) = Convert.FromBase64String(strBody)
        Next
        Return result
    End Function

    <Fact>
    Public Sub EmailOfTwoSelectedDocumentsLandsInThePickupFolderWithBothAttachments()
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsD", Guid.NewGuid.ToString("N"))
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB\Mail")
        Dim oldFolder As Object = key.GetValue("PickupFolder")
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim oldUsing As Object = ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EMAILUSING, Nothing)
        Try
            key.SetValue("PickupFolder", strDir)
            ' Mono's registry writes its file later; the stand-in (native code) reads the file.
            key.Flush()
            ZenriMex.MainModule.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EMAILUSING, 1)
            Dim strCab As String = NewCabinet(Unique("Mail"))
            Dim strDocs As String() = {Unique("offer") & ".txt", Unique("contract") & ".txt"}
            NewDocument(strCab, strDocs(0), "the offer")
            NewDocument(strCab, strDocs(1), "the contract")
            ShowFolder(frm, strCab)
            ' The first document clicked, the second Ctrl+clicked where the grid draws them: both stay selected.
            Dim grid As DevExpress.XtraGrid.GridControl = frm.gvActiveView.GridControl
            Dim intName As Integer = frm.gvActiveView.Columns("NAME").Index
            Xdo("windowraise " & frm.Handle.ToInt64 & " windowfocus " & frm.Handle.ToInt64 & " " & MoveTo(grid, grid.GetCellDisplayRectangle(intName, GridNames(frm).IndexOf(strDocs(0)), False)) & " click 1 sleep 1 keydown ctrl " &
                MoveTo(grid, grid.GetCellDisplayRectangle(intName, GridNames(frm).IndexOf(strDocs(1)), False)) & " click 1 keyup ctrl")
            Assert.Equal(2, frm.gvActiveView.SelectedRowsCount)
            ' Were the mail not handed on, the client's own mail window would open instead: closed, the test fails.
            OnDialog("frmEmailTemplate_Client") = Sub(f) f.Close()
            frm.mnuEmail.PerformClick()
            Dim strEml As String = IO.File.ReadAllText(IO.Directory.GetFiles(strDir, "*.eml").Single)
            Dim files As Dictionary(Of String, Byte()) = Attachments(strEml)
            Assert.Equal(2, files.Count)
            Assert.Equal("the offer", Text.Encoding.UTF8.GetString(files(strDocs(0))))
            Assert.Equal("the contract", Text.Encoding.UTF8.GetString(files(strDocs(1))))
            Dim strSubject As String = strEml.Split({vbCrLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Subject: "))
            Assert.True(strSubject.Contains(strDocs(0)) AndAlso strSubject.Contains(strDocs(1)), strSubject)
        Finally
            If oldFolder Is Nothing Then key.DeleteValue("PickupFolder", False) Else key.SetValue("PickupFolder", oldFolder)
            key.Flush()
            key.Close()
            ZenriMex.MainModule.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EMAILUSING, If(oldUsing, 0))
            CloseMain(frm)
        End Try
    End Sub

    ''' <summary>The image editor's E-mail: the edited picture attached to a message of the mail program (the same stand-in).</summary>
    <Fact>
    Public Sub ImageEditorsEmailLandsInThePickupFolderWithThePicture()
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsD", Guid.NewGuid.ToString("N"))
        Dim strLocal As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsD", Guid.NewGuid.ToString("N"), "page.png")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strLocal))
        Using bmp As New Drawing.Bitmap(40, 20)
            bmp.Save(strLocal, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB\Mail")
        Dim oldFolder As Object = key.GetValue("PickupFolder")
        Start()
        Try
            key.SetValue("PickupFolder", strDir)
            key.Flush()
            Using frm As New ZenriMex.frmImageEditor(strLocal)
                frm.Show()
                frm.tbtnEmail.PerformClick()
            End Using
            Dim files As Dictionary(Of String, Byte()) = Attachments(IO.File.ReadAllText(IO.Directory.GetFiles(strDir, "*.eml").Single))
            Using ms As New IO.MemoryStream(files.Single.Value), img As Drawing.Image = Drawing.Image.FromStream(ms)
                Assert.Equal(New Drawing.Size(40, 20), img.Size)
            End Using
            Assert.Equal(New String() {}, Messages)
        Finally
            If oldFolder Is Nothing Then key.DeleteValue("PickupFolder", False) Else key.SetValue("PickupFolder", oldFolder)
            key.Flush()
            key.Close()
        End Try
    End Sub
End Class
