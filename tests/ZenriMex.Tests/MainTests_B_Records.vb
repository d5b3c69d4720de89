Imports System.Windows.Forms
Imports Xunit

' The main window's records management (J-018m-61): Assign Retention of a grid document puts it
' under the record series picked (RTNFILERECORD) and makes it a record.
Public Class MainTests_B_Records
    <Fact>
    Public Sub AssignRetentionPutsTheDocumentUnderThePickedSeries()
        Using w As New MainBWindow("Records")
            Dim intSeries As Integer = 60000 + New Random().Next(9999)
            Exec("INSERT INTO RTNRECORDSERIES (SERIESID, SERIESPARENTID, SERIESTITLE, YEARLABEL) VALUES (@S, 0, @T, '5 Years')", "S", intSeries, "T", Unique("Invoices"))
            Dim strId As String = w.AddDocument(Unique("Invoice") & ".pdf", IO.File.ReadAllBytes(NewPdf("invoice")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            OnDialog("FrmRTNRecSerSelect") = Sub(f)
                                                 Dim frm As ZenriMex.FrmRTNRecSerSelect = CType(f, ZenriMex.FrmRTNRecSerSelect)
                                                 For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In frm.trvRecordSeries.Nodes
                                                     If CStr(node("SERIESID")) = CStr(intSeries) Then frm.trvRecordSeries.SetFocusedNode(node)
                                                 Next
                                                 ' the series double-clicked
                                                 frm.BeginInvoke(New Action(Sub()
                                                                                GetType(ZenriMex.FrmRTNRecSerSelect).GetMethod("trvRecordSeries_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                                                    Invoke(frm, New Object() {frm.trvRecordSeries, EventArgs.Empty})
                                                                                If frm.Visible Then frm.Close()
                                                                            End Sub))
                                             End Sub
            w.Frm.popAssignRetentionGrid.PerformClick()
            Assert.Equal(CStr(intSeries) & " UR0001", Scalar("SELECT SERIESID || ' ' || TRIM(ASSIGNEDBY) FROM RTNFILERECORD WHERE FILEID = @F", "F", strId))
            Assert.Equal("1", Scalar("SELECT DOCUMENTTYPE FROM CONTAINER WHERE FILEID = @F", "F", strId))
        End Using
    End Sub
End Class
