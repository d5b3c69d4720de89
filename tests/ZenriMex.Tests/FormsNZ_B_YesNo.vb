Imports Xunit

' frmYesNo from the main window's Delete on a document focused in the grid: answered No the
' document stays; answered Yes it goes to the recycle bin.
Public Class FormsNZ_B_YesNo
    <Fact>
    Public Sub DocumentIsDeletedOnlyOnYes()
        StartClient()
        Dim strFolder As String = NewCabinet(Unique("Bin"))
        Dim strFile As String = "FL" & (90000000 + New Random().Next(9999999)).ToString
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG, SELFDELETEFLAG) VALUES (@ID, 'old offer.pdf', @FD, 'UR0001', 1, 'N', 'N')", "ID", strFile, "FD", strFolder)
        Dim dt As New DataTable
        For Each c As String In {"ID", "PATH", "NAME"}
            dt.Columns.Add(c)
        Next
        dt.Rows.Add(strFile, strFolder & "\" & strFile, "old offer.pdf")
        Dim grid As New DevExpress.XtraGrid.GridControl
        Dim view As New DevExpress.XtraGrid.Views.Grid.GridView(grid)
        grid.MainView = view
        grid.DataSource = dt
        Dim main As ZenriMex.frmMain = ZenriMex.MainModule.objMain
        Dim oldView = main.gvActiveView
        main.gvActiveView = view
        view.FocusedRowHandle = 0
        Try
            For Each blnYes As Boolean In {False, True}
                ZenriMex.MainModule.blnClickOnGrid = True
                OnDialog("frmYesNo") = Later(Sub(f)
                                                 Dim frm = CType(f, ZenriMex.frmYesNo)
                                                 If blnYes Then frm.btnYes.PerformClick() Else frm.btnNo.PerformClick()
                                                 If frm.Visible Then frm.Close()
                                             End Sub)
                main.tbtnDelete.PerformClick()
                Assert.Equal(If(blnYes, "Y", "N"), Scalar("SELECT FILEDELETEFLAG FROM CONTAINER WHERE FILEID = @ID", "ID", strFile))
            Next
        Finally
            main.gvActiveView = oldView
            grid.Dispose()
        End Try
    End Sub
End Class
