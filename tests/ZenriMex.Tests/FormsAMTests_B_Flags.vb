Imports Xunit

' The main window's Flag menu: a flag given to the focused document with a note (frmMakeCurrent in its
' assign mode), and Clear Flag's choice (frmClearFlag) of every document of the folder with that flag.
Public Class FormsAMTests_B_Flags
    <Fact>
    Public Sub AFlagIsGivenWithANoteAndClearedFromTheFolderAlike()
        Start()
        Dim strCab As String = NewCabinet(Unique("Flagged"))
        Dim s As String = Guid.NewGuid.ToString("N").Substring(0, 7)
        Dim ids() As String = {"FLA" & s, "FLB" & s, "FLC" & s}
        Dim intFlag As Integer = CInt(Scalar("SELECT COALESCE(MAX(FLAGID), 0) + 1 FROM FLAGMASTER"))
        Exec("INSERT INTO FLAGMASTER (FLAGID, FLGNAME, FLAGIMAGEID) VALUES (@ID, @N, 0)", "ID", intFlag, "N", Unique("Review"))
        For i As Integer = 0 To 2
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG, FLAGID, FILESIZE, VERSIONS, FILECREATEDDATE, FILEMODIFIEDDATE) " &
                 "VALUES (@ID, @N, @FD, 'UR0001', 'N', @FLAG, 2048, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP)",
                 "ID", ids(i), "N", "doc" & i & ".txt", "FD", strCab, "FLAG", If(i = 1, CObj(intFlag), If(i = 2, CObj(intFlag + 1000), DBNull.Value)))
        Next
        Dim frm As ZenriMex.frmMain = MainWindowAt(strCab, 3)
        Try
            frm.gvActiveView.FocusedRowHandle = frm.gvActiveView.LocateByValue("NAME", "doc0.txt")
            ' The Flag menu opens: its Popup lists the flags.
            Dim popup = CType(GetType(DevExpress.XtraBars.BarSubItem).GetField("Popup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm.popFlag), EventHandler)
            popup(frm.popFlag, EventArgs.Empty)
            Dim item As DevExpress.XtraBars.BarItem = frm.popFlag.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).First(Function(l) Equals(l.Item.Tag, intFlag)).Item
            OnDialog("frmMakeCurrent") = Sub(f)
                                             Dim dlg = CType(f, ZenriMex.frmMakeCurrent)
                                             dlg.tbxSavesearch.Text = "checked by legal"
                                             dlg.btnOK.PerformClick()
                                         End Sub
            item.PerformClick()
            Assert.Equal(CStr(intFlag), Scalar("SELECT FLAGID FROM CONTAINER WHERE FILEID = @ID", "ID", ids(0)))
            Assert.Equal("checked by legal", Scalar("SELECT REMARKS FROM AUDITEVENT WHERE FILEID = @ID AND EVENTID = 25", "ID", ids(0)))

            frm.gvActiveView.FocusedRowHandle = frm.gvActiveView.LocateByValue("NAME", "doc0.txt")
            OnDialog("frmClearFlag") = Sub(f)
                                           Dim dlg = CType(f, ZenriMex.frmClearFlag)
                                           dlg.rdDocSecurity.SelectedIndex = 1
                                           dlg.cmdSave.PerformClick()
                                       End Sub
            frm.popupClearFlag.PerformClick()
            Assert.Equal("", Scalar("SELECT FLAGID FROM CONTAINER WHERE FILEID = @ID", "ID", ids(0)))
            Assert.Equal("", Scalar("SELECT FLAGID FROM CONTAINER WHERE FILEID = @ID", "ID", ids(1)))
            Assert.Equal(CStr(intFlag + 1000), Scalar("SELECT FLAGID FROM CONTAINER WHERE FILEID = @ID", "ID", ids(2)))
        Finally
            ClosedMainWindow(frm)
        End Try
    End Sub
End Class
