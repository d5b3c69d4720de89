Imports Xunit

' frmSharedSpace from the main window's Share on a document focused in the grid: shared with a
' user picked, the first right (view) given; nobody picked is refused.
Public Class FormsNZ_B_SharedSpace
    <Fact>
    Public Sub DocumentIsSharedWithThePickedUser()
        StartClient()
        Dim strFolder As String = NewCabinet(Unique("Shared"))
        Dim strFile As String = "FL" & (90000000 + New Random().Next(9999999)).ToString
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG) VALUES (@ID, 'plan.docx', @FD, 'UR0001', 1, 'N')", "ID", strFile, "FD", strFolder)
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0097'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0097', 'dave97', 'Dave', '1', 1)")
        Dim dt As New DataTable
        For Each c As String In {"ID", "PATH", "NAME", "DOCTYPE"}
            dt.Columns.Add(c)
        Next
        dt.Rows.Add(strFile, strFolder & "\" & strFile, "plan.docx", "0")
        Dim grid As New DevExpress.XtraGrid.GridControl
        Dim view As New DevExpress.XtraGrid.Views.Grid.GridView(grid)
        grid.MainView = view
        grid.DataSource = dt
        Dim main As ZenriMex.frmMain = ZenriMex.MainModule.objMain
        Dim oldView = main.gvActiveView
        main.gvActiveView = view
        view.FocusedRowHandle = 0
        view.SelectRow(0)
        OnDialog("frmSharedSpace") = Later(Sub(f)
                                               Dim frm = CType(f, ZenriMex.frmSharedSpace)
                                               frm.ckhDocRights.Items(0).CheckState = Windows.Forms.CheckState.Checked
                                               frm.cmdOk.PerformClick()
                                               frm.dvSharedWith.AddListItem("Dave", "UR0097", "")
                                               frm.cmdOk.PerformClick()
                                               If frm.Visible Then frm.Close()
                                           End Sub)
        Try
            main.btbnShareDocument.PerformClick()
        Finally
            main.gvActiveView = oldView
            grid.Dispose()
        End Try
        Assert.Equal({DVCommon.ModMain.Message("SS_1")}, Messages.ToArray)
        Assert.Equal("UR0097|UR0001", Scalar("SELECT TRIM(SHAREDWITH) || '|' || TRIM(SHAREDBY) FROM SHARED_SPACE WHERE FILEFOLDERID = @ID", "ID", strFile))
        Assert.StartsWith("Y", Scalar("SELECT ACCESSRIGHTS FROM SHARED_SPACE WHERE FILEFOLDERID = @ID", "ID", strFile))
    End Sub
End Class
