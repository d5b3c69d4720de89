Imports System.Windows.Forms
Imports Xunit

' frmWatchFolderFiling (J-018-N62) as the main window's Filing Area opens it: a document waiting in
' the user's local watch folder (one that deletes what it files), the watch folder clicked in its
' tree, the document clicked in the list, the cabinet chosen as the location, File stores the
' document in the cabinet and takes it out of the watch folder.
Public Class FormsNZ_WF_WatchFolderFiling
    <Fact>
    Public Sub LocalWatchFolderDocumentIsFiledIntoTheCabinet()
        Using w As New MainBWindow("Filing area")
            Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "wf" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            Dim strName As String = Unique("Letter").Replace(" ", "_") & ".pdf"
            Dim strFile As String = IO.Path.Combine(strDir, strName)
            IO.File.Copy(NewPdf("letter"), strFile)
            Dim lngSize As Long = New IO.FileInfo(strFile).Length
            Dim strWF As String = (800000000 + New Random().Next(99999999)).ToString
            Exec("INSERT INTO WATCHFOLDER (WFID, FOLDERNAME, FOLDERPATH, INCLUDESUBFOL, USERID, COMPUTERNAME, LOCAL_GLOBALWATCHFOLDER, KEEPORIGINALDATE, DELETEFROMSOURCE) " &
                 "VALUES (@W, @N, @P, 0, 'UR0001', @C, 0, 0, 1)", "W", strWF, "N", Unique("Scans"), "P", strDir, "C", ZenriMex.MainModule.strComputerName)
            w.Frm.tbtnFillingArea.PerformClick()
            Dim frm As ZenriMex.frmWatchFolderFiling = Application.OpenForms.OfType(Of ZenriMex.frmWatchFolderFiling).Single
            Try
                ' the watch folder clicked in the local root
                Dim root As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvWF.Nodes(0)
                root.Expanded = True
                Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = root.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(n) CStr(n.Tag) = strWF)
                frm.trvWF.SetFocusedNode(node)
                Raise(frm.trvWF, "OnMouseUp", Center(node.Bounds))

                ' the cabinet chosen as the location
                Dim dvRoot As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvFilingLoc.Nodes(0)
                dvRoot.Expanded = True
                Dim cab As DevExpress.XtraTreeList.Nodes.TreeListNode = dvRoot.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(n) CStr(n("PATH") & "") = w.CabinetId)
                frm.trvFilingLoc.SetFocusedNode(cab)

                ' the document clicked in the list
                Dim intRow As Integer = Enumerable.Range(0, frm.gvFiledata.RowCount).Single(Function(i) CStr(frm.gvFiledata.GetRowCellValue(i, "NAME")) = strName)
                frm.gvFiledata.FocusedRowHandle = intRow
                frm.gvFiledata.ClearSelection()
                frm.gvFiledata.SelectRow(intRow)
                Raise(frm.gdFileData, "OnMouseDown", New Drawing.Point(5, 30))
                Raise(frm.gdFileData, "OnMouseUp", New Drawing.Point(5, 30))

                frm.btnFilling.PerformClick()
            Finally
                frm.Close()
                frm.Dispose()
            End Try
            ' the document's content in the cabinet, no longer waiting in the watch folder
            Assert.False(IO.File.Exists(strFile))
            Assert.Equal(lngSize.ToString, Scalar("SELECT OCTET_LENGTH(DOCUMENT) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", w.CabinetId, "N", strName))
            Exec("DELETE FROM WATCHFOLDER WHERE WFID = @W", "W", strWF)
            IO.Directory.Delete(strDir, True)
        End Using
    End Sub

    Private Shared Function Center(ByVal r As Drawing.Rectangle) As Drawing.Point
        Return New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
    End Function

    ''' <summary>A left click's mouse event of that name on the control, as its window raises it.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal strName As String, ByVal pt As Drawing.Point)
        GetType(Control).GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(ctl, New Object() {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
    End Sub
End Class
