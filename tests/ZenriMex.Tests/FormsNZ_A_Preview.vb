Imports System.Windows.Forms
Imports Xunit

' frmPreview (a document's preview): a text document shown by the document viewer; its Export As
' writes the document where the user picks and is kept in the audit trail.
Public Class FormsNZ_A_Preview
    <Fact>
    Public Sub ExportFromThePreviewIsAudited()
        StartClient()
        Dim strFolder As String = NewCabinet(Unique("Minutes"))
        Dim strFile As String = "FL" & New Random().Next(10000000, 99999999).ToString
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG, DOCUMENT) VALUES (@ID, 'minutes.txt', @FD, 'UR0001', 1, 'N', @D)",
             "ID", strFile, "FD", strFolder, "D", Text.Encoding.UTF8.GetBytes("Board meeting minutes"))
        Dim strTarget As String = IO.Path.Combine(IO.Path.GetTempPath(), "nz" & Guid.NewGuid.ToString("N") & ".txt")
        OnDialog("DialogForm") = Sub(f) FormsNZAHelpers.PickFile(f, strTarget)
        Using frm As New ZenriMex.frmPreview("minutes.txt", strFile)
            frm.Show()
            Dim btn = DirectCast(frm.DvDocViewer.GetType.GetField("btnExportAs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm.DvDocViewer), DevExpress.XtraBars.BarButtonItem)
            btn.PerformClick()
        End Using
        Assert.Equal("Board meeting minutes", IO.File.ReadAllText(strTarget))
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM AUDITEVENT WHERE FILEID = @ID AND EVENTID = 18", "ID", strFile))
    End Sub
End Class
