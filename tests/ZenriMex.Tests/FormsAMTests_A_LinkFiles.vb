Imports Xunit

' frmLinkFiles as the properties dialog's Link To opens it (the file's id and name): the shortcuts
' pointing at the file (CONTAINER.LINKTO), each with where it is in the vault.
Public Class FormsAMTests_A_LinkFiles
    <Fact>
    Public Sub TheShortcutsToTheFileAreListedWithTheirPlace()
        Start()
        MainWindow()
        Dim strCabA As String = Unique("Plans")
        Dim strCabB As String = Unique("Projects")
        Dim strA As String = NewCabinet(strCabA)
        Dim strB As String = NewCabinet(strCabB)
        Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG) VALUES ('FL" & k & "1', 'plan.pdf', @F, 'UR0001', 'N')", "F", strA)
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG, LINKTO) VALUES ('FL" & k & "2', 'plan.pdf.lnk', @F, 'UR0001', 'N', 'FL" & k & "1')", "F", strB)
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG) VALUES ('FL" & k & "3', 'other.pdf', @F, 'UR0001', 'N')", "F", strB)
        Using frm As New ZenriMex.frmLinkFiles("FL" & k & "1", "plan.pdf")
            frm.Show()
            Assert.Equal("plan.pdf", frm.txtFileName.Text)
            Dim dt As DataTable = CType(frm.gdLinkTo.DataSource, DataTable)
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal("plan.pdf.lnk", dt.Rows(0)("FILENAME").ToString)
            Assert.Equal(ZenriMex.MainModule.openVaultMainNodeName & "\" & strCabB & "\plan.pdf.lnk", dt.Rows(0)(ZenriMex.My.Resources.Grid_Cap_Location).ToString)
        End Using
    End Sub
End Class
