Imports Xunit

' The main window's quick search and Save Search: a free-text search's
' results are not saved from the main window, so its Save Search is off after a quick search (the
' search dialog's own Save keeps a free-text search).
Public Class MainTests_C_Search
    <Fact>
    Public Sub SaveSearchIsOffAfterAQuickSearch()
        Using w As New MainBWindow("Quick search")
            Dim strWord As String = "Zk" & Guid.NewGuid.ToString("N").Substring(0, 8)
            w.AddDocument("Order " & strWord & ".pdf", IO.File.ReadAllBytes(NewPdf("order")))
            w.Frm.tbtnSearchMain.EditValue = strWord
            GetType(ZenriMex.frmMain).GetMethod("repmruSearch_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(w.Frm, New Object() {Nothing, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(w.Frm.repmruSearch.Buttons(0))})
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso w.Frm.gvActiveView.RowCount > 0)
            Assert.Equal("<Search>", CStr(w.Frm.tcmain.SelectedTabPage.Tag))
            Assert.False(w.Frm.tbtnSaveSearch.Enabled)
        End Using
    End Sub
End Class
