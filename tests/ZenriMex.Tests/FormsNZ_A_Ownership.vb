Imports System.Windows.Forms
Imports Xunit

' FrmOwnership: a folder's ownership override given to another user, for its sub-folders too.
Public Class FormsNZ_A_Ownership
    <Fact>
    Public Sub OverrideGoesToTheFolderAndItsSubFolders()
        StartClient()
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0096'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0096', 'clerk96', 'Clerk', '1', '1')")
        Dim strCabinet As String = NewCabinet(Unique("Archive"))
        Exec("UPDATE FOLDERSTRUCTURE SET FOLDERHEADER = @P WHERE FOLDERID = @ID", "P", strCabinet, "ID", NewCabinet(Unique("2024")))
        Dim strSub As String = Scalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @P", "P", strCabinet)
        Using frm As New ZenriMex.FrmOwnership(strCabinet, Nothing)
            frm.Show()
            frm.chkOverride.Checked = True
            frm.LkpOveruser.EditValue = "UR0096"
            frm.ChkSubsetting.Checked = True
            frm.cmdOk.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal("clerk96", frm.strOwnershipName)
        End Using
        For Each strID As String In {strCabinet, strSub}
            Assert.Equal("UR0096", Scalar("SELECT OWNERID FROM FOLDEROWNERSHIP WHERE FOLDERID = @ID", "ID", strID))
        Next
    End Sub
End Class
