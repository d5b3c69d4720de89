Imports System.IO
Imports Xunit

' frmChangeOwner and frmExport (the older edition's dialogs, ZenleRex/): a folder given to another owner with
' all it holds, and a folder exported to the disk with all it holds.
Public Class FormsAMTests_ChangeOwnerExport
    ' A cabinet of the administrator holding a.txt and the folder Inner with b.txt; its id, Inner's,
    ' the files' and the cabinet's name.
    Private Shared Function Vault() As String()
        Dim strName As String = Unique("ZR")
        Dim s As String = Guid.NewGuid.ToString("N").Substring(0, 7)
        Dim v() As String = {NewCabinet(strName), "FDZ" & s, "FLY" & s, "FLZ" & s, strName}
        Exec("INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, SECURITYID) SELECT @ID, 'Inner', FOLDERID, OWNERID, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @CAB", "ID", v(1), "CAB", v(0))
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENT) VALUES (@ID, 'a.txt', @FD, 'UR0001', @DOC)", "ID", v(2), "FD", v(0), "DOC", Text.Encoding.UTF8.GetBytes("first"))
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENT) VALUES (@ID, 'b.txt', @FD, 'UR0001', @DOC)", "ID", v(3), "FD", v(1), "DOC", Text.Encoding.UTF8.GetBytes("second"))
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG) SELECT 'UT2401', 'zr_newowner', 'New Owner', '1' FROM RDB$DATABASE WHERE NOT EXISTS (SELECT 1 FROM USERMASTER WHERE USERID = 'UT2401')")
        Return v
    End Function

    <Fact>
    Public Sub ChangeOwnerGivesAFolderWithAllItHoldsToTheChosenUser()
        Start()
        Dim v() As String = Vault()
        ' As frmEditCabinetFolder's change owner link opens it: the current owner and the item.
        OnDialog("frmChangeOwner") = Sub(f)
                                         Dim frm = CType(f, ZenriMex.frmChangeOwner)
                                         For i As Integer = 0 To frm.gvUsers.RowCount - 1
                                             frm.gvUsers.SetRowCellValue(i, frm.gvUsers.Columns(0), If(CStr(frm.gvUsers.GetRowCellValue(i, frm.gvUsers.Columns(2))) = "zr_newowner", "1", "0"))
                                         Next
                                         frm.cbxFolderFiles.Checked = True
                                         frm.cmdOK.PerformClick()
                                     End Sub
        Using frm As New ZenriMex.frmChangeOwner("UR0001", v(0))
            Assert.Equal(DialogResult.OK, frm.ShowDialog())
            Assert.Equal("zr_newowner", frm.strOwnr)
        End Using
        For i As Integer = 0 To 3
            Assert.Equal("UT2401", Scalar("SELECT OWNERID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID UNION SELECT OWNERID FROM CONTAINER WHERE FILEID = @ID", "ID", v(i)))
        Next
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM AUDITEVENT WHERE FILEID = @ID AND EVENTID = 14", "ID", v(0)))
    End Sub

    <Fact>
    Public Sub ExportWritesTheFilesOfAFolderWithWhatItHolds()
        Start()
        Dim v() As String = Vault()
        Dim strTarget As String = Path.Combine(Path.GetTempPath(), Unique("ZR_Export"))
        Directory.CreateDirectory(strTarget)
        ZenriMex.MainModule.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
        MainWindow()
        Dim objMain As ZenriMex.frmMain = ZenriMex.MainModule.objMain
        ' The cabinet's focus asks the clipboard whether files lie on it (the paste menu). Mono waits
        ' seconds per data format for an answer from the clipboard's owner, and a test of another
        ' assembly run in this process may own it in an application domain that no longer answers.
        Clipboard.Clear()
        objMain.Show()
        Try
            ' As the export menu runs it: the cabinet focused in the tree, the target folder chosen,
            ' the progress window shown (its Load runs clsFile.ExportTo; it closes when that ends).
            objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FindNodeByFieldValue("PATH", v(0)))
            ZenriMex.MainModule.blnClickOnGrid = False
            objMain.folDlg = New FolderBrowserDialog With {.SelectedPath = strTarget}
            objMain.objExport = New ZenriMex.frmExport
            objMain.objExport.ShowDialog(objMain)
            Assert.Equal("first", File.ReadAllText(Path.Combine(strTarget, v(4), "a.txt")))
            Assert.Equal("second", File.ReadAllText(Path.Combine(strTarget, v(4), "Inner", "b.txt")))
        Finally
            objMain.Hide()
            Directory.Delete(strTarget, True)
        End Try
    End Sub
End Class
