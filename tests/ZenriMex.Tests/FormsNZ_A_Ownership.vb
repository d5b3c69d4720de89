Imports Xunit

' FrmOwnership as a folder's Properties opens it with its "Give to another user" link: the override
' goes to the folder and the folders under it, and the link's label shows the user chosen.
Public Class FormsNZ_A_Ownership
    <Fact>
    Public Sub OverrideFromThePropertiesLinkGoesToTheFolderAndItsSubFolders()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strUser As String = NewUser("Clerk")
            Dim strCabinet As String = NewCabinet(Unique("Archive"))
            Dim strFolder As String = NewSubfolder(strCabinet, "2024")
            Dim strSub As String = NewSubfolder(strFolder, "March")
            ShowFolder(frm, strCabinet)
            SelectRows(frm, "2024")
            frm.popPropertiesGrid.PerformClick()
            Dim dlg As ZenriMex.frmEditCabinetFolder = CType(ZenriMex.MainModule.hstfrmedit(strFolder), ZenriMex.frmEditCabinetFolder)
            Assert.True(WaitUntil(Function() dlg.Visible))
            OnDialog("FrmOwnership") = Sub(f)
                                           Dim own As ZenriMex.FrmOwnership = CType(f, ZenriMex.FrmOwnership)
                                           own.chkOverride.Checked = True
                                           own.LkpOveruser.EditValue = strUser
                                           own.ChkSubsetting.Checked = True
                                           own.cmdOk.PerformClick()
                                       End Sub
            dlg.HypChangeOwnership.ShowBrowser()
            Assert.Equal(Scalar("SELECT USERNAME FROM USERMASTER WHERE USERID = @ID", "ID", strUser), dlg.lblOwnershipText.Text)
            For Each strID As String In {strFolder, strSub}
                Assert.Equal(strUser, Scalar("SELECT OWNERID FROM FOLDEROWNERSHIP WHERE FOLDERID = @ID", "ID", strID))
            Next
            dlg.Close()
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
