Imports System.Windows.Forms
Imports Xunit

' frmSearchOptions (Search Options > Columns...): a user's search fields and the order of the result
' columns saved for that user.
Public Class FormsNZ_A_SearchOptions
    <Fact>
    Public Sub SaveKeepsTheFieldsAndTheColumnOrder()
        Start()
        Exec("DELETE FROM FOLDERSETTING WHERE FOLDERID = 'FD99999999' AND USERID = 'UR0097'")
        Exec("DELETE FROM SAVESEARCH WHERE SSNO = 'UR0097'")
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0097'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0097', 'searcher97', 'Searcher', '1', '1')")
        Exec("INSERT INTO SAVESEARCH (SSNO, CONDFLG, SFNAME, SDESC, SCONT, SVERSION, SNOTE, SPROFILE, SPATH, SFOLDERFILE) VALUES ('UR0097', 0, 'Y', 'N', 'N', 'N', 'N', '0', 'MELRANEX', 0)")
        Try
            ZenriMex.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = 'UR0097'").Rows(0))
            Using frm As New ZenriMex.frmSearchOptions
                frm.Show()
                Assert.True(frm.chkName.Checked)
                frm.ChkDesc.Checked = True
                frm.rdgSearchIn.SelectedIndex = 2
                frm.gvColumns.FocusedRowHandle = 0
                frm.btnDown.PerformClick()
                frm.btnSave.PerformClick()
            End Using
            Assert.Equal("Y", Scalar("SELECT SDESC FROM SAVESEARCH WHERE SSNO = 'UR0097'"))
            Assert.Equal("True", Scalar("SELECT SRCH_IN_CURNT_FOLDER FROM SAVESEARCH WHERE SSNO = 'UR0097'"))
            Assert.Equal("DC0002,DC0001,DC0003", Scalar("SELECT LIST(TRIM(PROPERTYID), ',') FROM (SELECT FIRST 3 PROPERTYID FROM FOLDERSETTING WHERE FOLDERID = 'FD99999999' AND USERID = 'UR0097' ORDER BY ORDERID)"))
        Finally
            ZenriMex.ClientStart.EndSession()
            Start()
        End Try
    End Sub
End Class
