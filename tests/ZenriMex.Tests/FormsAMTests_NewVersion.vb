Imports System.IO
Imports Xunit

' frmAddFileFolder's New Version: a file picked in the vault takes the imported file as its new
' version (IMPORTNEWFILEVERSION), named with the imported file's extension; the old content is
' kept as version 1 under the old name.
Public Class FormsAMTests_NewVersion
    <Fact>
    Public Sub AnImportedFileBecomesTheNewVersion()
        Start()
        MainWindow()
        Dim strFolder As String = NewCabinet(Unique("Letters"))
        Dim strId As String = "FL" & CStr(DateTime.Now.Ticks Mod 100000000).PadLeft(8, "0"c)
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, VERSIONS, DOCUMENT, FILEDELETEFLAG, CHECKOUTFLG, SECURITYID) " &
             "SELECT @I, 'letter.doc', FOLDERID, 3, 'UR0001', 1, @D, 'N', 0, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @F",
             "I", strId, "D", Text.Encoding.ASCII.GetBytes("old"), "F", strFolder)
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".txt")
        File.WriteAllText(strFile, "new text")
        OnDialog("frmOpenvault") = Sub(f)
                                       Dim v As Object = f
                                       v.arrIDPath.Add("\" & strFolder & "\" & strId)
                                       v.arrNamePath.Add("letter.doc")
                                       v.DialogResult = DialogResult.OK
                                   End Sub
        OnDialog("frmAddVersionNotes") = Sub(f)
                                             CType(f, ZenriMex.frmAddVersionNotes).txtVerNotes.Text = "typed again"
                                             f.DialogResult = DialogResult.OK
                                         End Sub
        Using frm As New ZenriMex.frmAddFileFolder("\" & strFolder, False)
            frm.Show()
            frm.AddFileFolder(New ArrayList From {strFile})
            frm.arrImpFilesFolders.Add(strFile)
            frm.popNewVersion.PerformClick()
        End Using
        Assert.Equal("letter.txt|2|typed again|new text", Scalar("SELECT FILENAME || '|' || VERSIONS || '|' || VERSIONNOTE || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
        Assert.Equal("letter.doc|old", Scalar("SELECT SAVEASEXTNAME || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM FILEVERSION WHERE FILEID = @I", "I", strId & "V0001"))
    End Sub
End Class
