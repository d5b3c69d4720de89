Imports System.Windows.Forms
Imports Xunit

' frmSearchOptions (Search Options > Columns...): a user's search fields and the order of the result
' columns saved for that user.
Public Class FormsNZ_A_SearchOptions
    <Fact>
    Public Sub SaveKeepsTheFieldsAndTheColumnOrder()
        Start()
        Exec("DELETE FROM FOLDERSETTING WHERE FOLDERID = 'FD99999999' AND USERID IN (SELECT USERID FROM USERMASTER WHERE USERNAME = 'searcher97')")
        Exec("DELETE FROM SAVESEARCH WHERE SSNO IN (SELECT USERID FROM USERMASTER WHERE USERNAME = 'searcher97')")
        Exec("DELETE FROM USERMASTER WHERE USERNAME = 'searcher97'")
        ' the user added as Users and Groups adds one (UPDATEUSER), which gives it its search options
        Dim strUser As String = Scalar("SELECT UID_OUT FROM UPDATEUSER(1, 0, 'searcher97', '', 'Searcher', NULL, NULL, NULL, NULL, NULL, 1, NULL, 0, 0, 0)").Trim
        Try
            ZenriMex.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = '" & strUser & "'").Rows(0))
            Using frm As New ZenriMex.frmSearchOptions
                frm.Show()
                Assert.True(frm.chkName.Checked)
                frm.ChkDesc.Checked = True
                frm.rdgSearchIn.SelectedIndex = 2
                frm.gvColumns.FocusedRowHandle = 0
                frm.btnDown.PerformClick()
                frm.btnSave.PerformClick()
            End Using
            Assert.Equal("Y", Scalar("SELECT SDESC FROM SAVESEARCH WHERE SSNO = @U", "U", strUser))
            Assert.Equal("True", Scalar("SELECT SRCH_IN_CURNT_FOLDER FROM SAVESEARCH WHERE SSNO = @U", "U", strUser))
            Assert.Equal("DC0002,DC0001,DC0003", Scalar("SELECT LIST(TRIM(PROPERTYID), ',') FROM (SELECT FIRST 3 PROPERTYID FROM FOLDERSETTING WHERE FOLDERID = 'FD99999999' AND USERID = @U ORDER BY ORDERID)", "U", strUser))
        Finally
            ZenriMex.ClientStart.EndSession()
            Start()
        End Try
    End Sub

    <Fact>
    Public Sub DownKeepsAnUnassignedColumnUnassigned()
        Start()
        Exec("DELETE FROM FOLDERSETTING WHERE FOLDERID = 'FD99999999' AND USERID IN (SELECT USERID FROM USERMASTER WHERE USERNAME = 'searcher96')")
        Exec("DELETE FROM SAVESEARCH WHERE SSNO IN (SELECT USERID FROM USERMASTER WHERE USERNAME = 'searcher96')")
        Exec("DELETE FROM USERMASTER WHERE USERNAME = 'searcher96'")
        Dim strUser As String = Scalar("SELECT UID_OUT FROM UPDATEUSER(1, 0, 'searcher96', '', 'Searcher', NULL, NULL, NULL, NULL, NULL, 1, NULL, 0, 0, 0)").Trim
        Try
            ZenriMex.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = '" & strUser & "'").Rows(0))
            Using frm As New ZenriMex.frmSearchOptions
                frm.Show()
                ' the first column unticked, then moved down past the second
                frm.gvColumns.SetRowCellValue(0, "ASSIGNED", False)
                frm.gvColumns.FocusedRowHandle = 0
                frm.btnDown.PerformClick()
                frm.btnSave.PerformClick()
            End Using
            Assert.Equal("DC0002,DC0003,DC0004", Scalar("SELECT LIST(TRIM(PROPERTYID), ',') FROM (SELECT FIRST 3 PROPERTYID FROM FOLDERSETTING WHERE FOLDERID = 'FD99999999' AND USERID = @U ORDER BY ORDERID)", "U", strUser))
        Finally
            ZenriMex.ClientStart.EndSession()
            Start()
        End Try
    End Sub
End Class
