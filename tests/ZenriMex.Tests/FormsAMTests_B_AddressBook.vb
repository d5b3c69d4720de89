Imports Xunit

' frmListEmailCollection (the main window's Manage E-mails): a private contact added through FrmEmailCollection,
' listed under Private and not under Shared, then deleted.
Public Class FormsAMTests_B_AddressBook
    Private Shared Function Listed(ByVal frm As ZenriMex.frmListEmailCollection, ByVal strMail As String) As Boolean
        Return frm.gvEmailList.LocateByValue("EMAILID", strMail) >= 0
    End Function

    <Fact>
    Public Sub APrivateContactIsAddedFilteredAndDeleted()
        Start()
        Dim strMail As String = Guid.NewGuid.ToString("N").Substring(0, 8) & "@example.org"
        Using frm As New ZenriMex.frmListEmailCollection
            frm.Show()
            OnDialog("FrmEmailCollection") = Sub(f)
                                                 Dim dlg = CType(f, ZenriMex.FrmEmailCollection)
                                                 dlg.txtName.Text = "Erin Cole"
                                                 dlg.txtEmail.Text = strMail
                                                 dlg.txtCompany.Text = "Cole Ltd"
                                                 dlg.chkPrivate.Checked = True
                                                 dlg.cmdSave.PerformClick()
                                             End Sub
            frm.btnAdd.PerformClick()
            Assert.Equal("Erin Cole|Cole Ltd", Scalar("SELECT ENAME || '|' || COMPNAME FROM EMAILCOLLECTION WHERE EMAILID = @M AND USERID = 'UR0001'", "M", strMail))
            Assert.Equal("True", Scalar("SELECT VISIBILITY FROM EMAILCOLLECTION WHERE EMAILID = @M", "M", strMail))
            Assert.True(Listed(frm, strMail))
            frm.cmbShow.SelectedIndex = 2
            Assert.False(Listed(frm, strMail))
            frm.cmbShow.SelectedIndex = 1
            Assert.True(Listed(frm, strMail))

            frm.gvEmailList.FocusedRowHandle = frm.gvEmailList.LocateByValue("EMAILID", strMail)
            Answers.Enqueue(DialogResult.Yes)
            frm.btnDelete.PerformClick()
            Assert.Equal({DVCommon.ModMain.Message("A446")}, Messages.ToArray)
            Assert.False(Listed(frm, strMail))
        End Using
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM EMAILCOLLECTION WHERE EMAILID = @M", "M", strMail))
    End Sub
End Class
