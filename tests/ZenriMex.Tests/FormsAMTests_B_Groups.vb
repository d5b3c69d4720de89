Imports Xunit

' FrmGroups (Add Group of the users and groups window): a new group with its members; a second group of
' that name is refused.
Public Class FormsAMTests_B_Groups
    ''' <summary>The group dialog filled: the name typed, the administrator ticked, Save.</summary>
    Private Shared Sub Fill(ByVal dlg As ZenriMex.FrmGroups, ByVal strName As String)
        Inside(Of DevExpress.XtraEditors.TextEdit)(dlg.DvGroupUserControl1)(0).Text = strName
        For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In Inside(Of DevExpress.XtraEditors.CheckedListBoxControl)(dlg.DvGroupUserControl1).Single.Items
            If CStr(item.Value) = "UR0001" Then item.CheckState = CheckState.Checked
        Next
        dlg.BtnSave.PerformClick()
    End Sub

    <Fact>
    Public Sub ANewGroupIsSavedWithItsMembersAndItsNameOnlyOnce()
        Start()
        Dim strName As String = Unique("Accounts")
        Using frm As New ZenriMex.FrmUsersAndGroups
            frm.Show()
            Reveal(frm.cmdAddGroup)
            OnDialog("FrmGroups") = Sub(f) Fill(CType(f, ZenriMex.FrmGroups), strName)
            frm.cmdAddGroup.PerformClick()
        End Using
        Dim strGid As String = Scalar("SELECT GROUPID FROM GROUPMASTER WHERE GROUPNAME = @N", "N", strName)
        Assert.NotEqual("", strGid)
        Assert.Equal("UR0001", Scalar("SELECT USERID FROM USERGROUP WHERE GROUPID = @G", "G", strGid).Trim)
        Assert.Empty(Messages)
        ' The same name again (as Add Group opens the dialog), in other letters.
        Using dlg As New ZenriMex.FrmGroups(1, "", "UR0001")
            dlg.Show()
            Fill(dlg, strName.ToUpperInvariant)
            Assert.NotEqual(DialogResult.OK, dlg.DialogResult)
        End Using
        Assert.Equal({DVCommon.ModMain.Message("GU5")}, Messages.ToArray)
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM GROUPMASTER WHERE UPPER(GROUPNAME) = @N", "N", strName.ToUpperInvariant))
    End Sub
End Class
