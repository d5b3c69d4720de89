Imports System.IO
Imports Xunit

' frmBurnToCD with vault documents (rows of PATH and SIZE): Burn exports the documents, writes
' them to the disc as a new session and verifies it (the burner's stand-in keeps the disc in the
' folder HKCU ...\DVSB\Burner "Folder").
Public Class FormsAMTests_A_BurnToCD
    <Fact>
    Public Sub BurnWritesTheDocumentsToTheDiscAndVerifiesThem()
        Start()
        MainWindow()
        ' (the export hands the main window's timer switch to its thread, as the shown window has one)
        Dim h As IntPtr = ZenriMex.MainModule.objMain.Handle
        Dim strDisc As String = Path.Combine(Path.GetTempPath(), "FormsAMTests_A_BurnToCD", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDisc)
        Dim keyBurner As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB\Burner")
        Dim objFolderWas As Object = keyBurner.GetValue("Folder")
        keyBurner.SetValue("Folder", strDisc)
        Dim strCabName As String = Unique("Minutes")
        Dim strCab As String = NewCabinet(strCabName)
        Dim strId As String = "FL" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG, SECURITYID) " &
             "SELECT @I, 'march.txt', FOLDERID, 13, 'UR0001', 1, @D, 0, 'N', 0, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @F",
             "I", strId, "D", Text.Encoding.ASCII.GetBytes("board minutes"), "F", strCab)
        Dim dt As New DataTable
        dt.Columns.Add("PATH") : dt.Columns.Add("SIZE", GetType(Long))
        dt.Rows.Add("\" & strCab & "\" & strId, 13)
        Dim frm As New ZenriMex.frmBurnToCD(dt, False)
        Try
            frm.Show()
            Assert.True(frm.cmdBurn.Enabled)
            frm.cmdBurn.PerformClick()
            Dim until As Date = Now.AddSeconds(30)
            While frm.lblVerifyMessage.Text <> ZenriMex.My.Resources.Burn_msg_verifySuccess AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Assert.Equal(ZenriMex.My.Resources.Burn_msg_verifySuccess, frm.lblVerifyMessage.Text)
            Dim burnt() As String = Directory.GetFiles(strDisc, "*", SearchOption.AllDirectories)
            Assert.Equal({Path.Combine(strDisc, "session1", "march.txt")}, burnt)
            Assert.Equal("board minutes", File.ReadAllText(burnt(0)))
        Finally
            frm.Close()
            frm.Dispose()
            If objFolderWas Is Nothing Then keyBurner.DeleteValue("Folder", False) Else keyBurner.SetValue("Folder", objFolderWas)
            keyBurner.Dispose()
        End Try
    End Sub
End Class
