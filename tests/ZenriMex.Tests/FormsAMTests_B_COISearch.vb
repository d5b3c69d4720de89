Imports System.IO
Imports Xunit

' frmCOISearch (the main window's Conflict Check): each line searched (in any order of its words), the
' documents found printed in the report's preview; the options kept for the next check; no text, no search;
' a new user's first check (the report settings a fresh install gives) for any word of a line finds a
' document by its file name. The options are clicked where they are drawn.
Public Class FormsAMTests_B_COISearch
    <Fact>
    Public Sub EachLineIsSearchedAndTheDocumentsFoundAreReported()
        Start()
        MainWindow()
        ZenriMex.MainModule.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
        Dim strWord As String = "zq" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim strCab As String = NewCabinet(Unique("Matters"))
        Dim s As String = Guid.NewGuid.ToString("N").Substring(0, 7)
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG, FILESIZE, VERSIONS, FILECREATEDDATE, FILEMODIFIEDDATE) " &
             "VALUES (@ID, @N, @FD, 'UR0001', 'N', 5, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP)", "ID", "FLC" & s, "N", strWord & " merger.txt", "FD", strCab)
        ' The report settings (as Report Settings saves them): the organisation and the documents' paths.
        ZenriMex.MainModule.objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", New ArrayList From {"TAGNAME", "TAGVAL", "TAGPARAM"},
                                                         New ArrayList From {"COIRPTSETTINGS", "{""OrgName"":""Cole & Partners"",""IncludePath"":true}", DBNull.Value})
        Dim strText As String = Nothing
        Dim strOut As String = Path.Combine(Path.GetTempPath(), Unique("coi").Replace(" ", "_") & ".txt")
        OnDialog("PrintPreviewFormEx") = Sub(f)
                                             CType(f, DevExpress.XtraPrinting.Preview.PrintPreviewFormEx).PrintingSystem.ExportToText(strOut)
                                             strText = File.ReadAllText(strOut)
                                             f.Close()
                                         End Sub
        Try
            Using frm As New ZenriMex.frmCOISearch
                frm.Show()
                frm.cmdRunSearch.PerformClick()
                Assert.Equal({"Please enter search for."}, Messages.ToArray)
                frm.txtSearchFor.Text = "merger " & strWord & vbCrLf & "nothing" & strWord
                frm.chkFilename.Checked = True
                frm.chkDocContent.Checked = False
                ChooseOption(frm.rdWordOrder, 2)
                frm.cmdRunSearch.PerformClick()
                WaitUntil(Function() strText IsNot Nothing)
            End Using
        Finally
            File.Delete(strOut)
        End Try
        Assert.NotNull(strText)
        Assert.Contains(strWord & " merger.txt", strText)
        Assert.Contains("nothing" & strWord, strText)
        Assert.Contains("Cole & Partners", strText)
        Using frm As New ZenriMex.frmCOISearch
            frm.Show()
            Assert.Equal(2, frm.rdWordOrder.SelectedIndex)
            Assert.True(frm.chkFilename.Checked)
            Assert.False(frm.chkDocContent.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ANewUsersFirstCheckFindsADocumentByItsFileName()
        Start()
        Dim strWord As String = "zq" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim strCab As String = NewCabinet(Unique("Matters"))
        NewDocument(strCab, strWord & " lease.txt", "lease")
        ' a new user of the administrators' group, signed in
        Dim strUser As String = NewUser("Conflict Clerk")
        Exec("INSERT INTO USERGROUP (USERID, GROUPID) VALUES (@U, 'GR0001')", "U", strUser)
        ZenriMex.ClientStart.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = '" & strUser & "'").Rows(0))
        MainWindow()
        Dim strText As String = Nothing
        Dim strOut As String = Path.Combine(Path.GetTempPath(), Unique("coi").Replace(" ", "_") & ".txt")
        OnDialog("PrintPreviewFormEx") = Sub(p)
                                             CType(p, DevExpress.XtraPrinting.Preview.PrintPreviewFormEx).PrintingSystem.ExportToText(strOut)
                                             strText = File.ReadAllText(strOut)
                                             p.Close()
                                         End Sub
        OnDialog("frmCOISearch") = Sub(f) f.BeginInvoke(Sub()
                                                            Dim frm As ZenriMex.frmCOISearch = CType(f, ZenriMex.frmCOISearch)
                                                            frm.txtSearchFor.Text = strWord & " retainer"
                                                            ChooseOption(frm.rdMatch, 1)
                                                            frm.cmdRunSearch.PerformClick()
                                                            WaitUntil(Function() strText IsNot Nothing)
                                                            frm.Close()
                                                        End Sub)
        Try
            ZenriMex.MainModule.objMain.tbtnConflictCheck.PerformClick()
        Finally
            File.Delete(strOut)
        End Try
        Assert.Contains(strWord & " lease.txt", strText)
    End Sub
End Class
