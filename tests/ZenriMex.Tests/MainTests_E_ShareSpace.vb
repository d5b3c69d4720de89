Imports System.Windows.Forms
Imports Xunit

' The main window's shared spaces (J-018m-48): New of the shared-space bar shares documents picked
' in the vault; Share on a document already shared opens its space, and OK keeps the change.
Public Class MainTests_E_ShareSpace

    Private Shared Sub User(ByVal strId As String, ByVal strName As String)
        Exec("DELETE FROM USERMASTER WHERE USERID = @U", "U", strId)
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES (@U, @N, @N, '1', 1)", "U", strId, "N", strName)
    End Sub

    ''' <summary>The next shared-space dialog shares with that user, the rights given checked, and is saved.</summary>
    Private Shared Sub ShareWith(ByVal strUser As String, ByVal ParamArray rights() As Integer)
        OnDialog("frmSharedSpace") = Later(Sub(f)
                                               Dim frm = CType(f, ZenriMex.frmSharedSpace)
                                               frm.dvSharedWith.AddListItem(strUser, strUser, "")
                                               For Each i As Integer In rights
                                                   frm.ckhDocRights.Items(i).CheckState = CheckState.Checked
                                               Next
                                               frm.cmdOk.PerformClick()
                                               If frm.Visible Then frm.Close()
                                           End Sub)
    End Sub

    <Fact>
    Public Sub NewSharedSpaceSharesTheDocumentPickedInTheVault()
        Using w As New MainBWindow("Space new")
            User("UR0095", "erin95")
            Dim strId As String = w.AddDocument(Unique("Budget") & ".pdf", IO.File.ReadAllBytes(NewPdf("budget")))
            OnDialog("frmOpenvault") = Sub(f)
                                           Dim v As Object = f
                                           v.arrIDPath.Add("\" & w.CabinetId & "\" & strId)
                                           v.arrNamePath.Add("Budget")
                                           v.DialogResult = DialogResult.OK
                                       End Sub
            ShareWith("UR0095", 0)
            w.Frm.btbnSharedNew.PerformClick()
            Assert.Equal("UR0095|UR0001|YN", Scalar("SELECT TRIM(SHAREDWITH) || '|' || TRIM(SHAREDBY) || '|' || SUBSTRING(ACCESSRIGHTS FROM 1 FOR 2) FROM SHARED_SPACE WHERE FILEFOLDERID = @F", "F", strId))
        End Using
    End Sub

    <Fact>
    Public Sub ShareOfASharedDocumentEditsItsSpace()
        Using w As New MainBWindow("Space edit")
            User("UR0094", "fred94")
            User("UR0095", "erin95")
            Dim strId As String = w.AddDocument(Unique("Roadmap") & ".pdf", IO.File.ReadAllBytes(NewPdf("roadmap")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            ShareWith("UR0095", 0)
            w.Frm.btbnShareDocument.PerformClick()
            Dim strSpace As String = Scalar("SELECT SHAREDSPACEID FROM SHARED_SPACE WHERE FILEFOLDERID = @F", "F", strId)
            Assert.StartsWith("SS", strSpace)

            w.SelectDocument(strId)
            ShareWith("UR0094", 1)
            w.Frm.btbnShareDocument.PerformClick()
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM SHARED_SPACE WHERE FILEFOLDERID = @F", "F", strId))
            Assert.Equal("UR0095,UR0094|YY", Scalar("SELECT TRIM(SHAREDWITH) || '|' || SUBSTRING(ACCESSRIGHTS FROM 1 FOR 2) FROM SHARED_SPACE WHERE SHAREDSPACEID = @S", "S", strSpace))
        End Using
    End Sub
End Class
