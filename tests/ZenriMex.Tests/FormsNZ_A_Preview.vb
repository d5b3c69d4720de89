Imports System.Windows.Forms
Imports Xunit

' frmPreview from the document viewer beside the grid: the viewer's Full Screen shows the document it
' holds in the preview window, whose Export As writes the document where the user picks and is audited.
Public Class FormsNZ_A_Preview
    ''' <summary>A command of a viewer's tool bar.</summary>
    Private Shared Function Command(ByVal viewer As Object, ByVal strName As String) As DevExpress.XtraBars.BarButtonItem
        Return FieldOf(Of DevExpress.XtraBars.BarButtonItem)(viewer, strName)
    End Function

    <Fact>
    Public Sub FullScreenShowsTheViewersDocumentWhoseExportIsAudited()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strDoc As String = Unique("minutes") & ".txt"
            Dim strFile As String = NewDocument(NewCabinet(Unique("Minutes")), strDoc, "Board meeting minutes")
            ShowFolder(frm, CStr(Scalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID = @I", "I", strFile)).Trim)
            SelectRows(frm, strDoc)
            ' View > Document Viewer off and on again shows the document chosen
            frm.mnuShowDocViewer.PerformClick()
            frm.mnuShowDocViewer.PerformClick()
            Assert.Equal(strFile, frm.DvDocViewer.FileID)
            Dim strTarget As String = IO.Path.Combine(IO.Path.GetTempPath(), "nz" & Guid.NewGuid.ToString("N") & ".txt")
            Dim strShown As String = Nothing
            OnDialog("frmPreview") = Later(Sub(f)
                                               Dim dlg As ZenriMex.frmPreview = CType(f, ZenriMex.frmPreview)
                                               strShown = FieldOf(Of Control)(dlg.DvDocViewer, "richEdit").Text
                                               OnDialog("DialogForm") = Sub(g) FormsNZAHelpers.PickFile(g, strTarget)
                                               Command(dlg.DvDocViewer, "btnExportAs").PerformClick()
                                               dlg.Close()
                                           End Sub)
            Command(frm.DvDocViewer, "btnFullScreen").PerformClick()
            Assert.Equal("Board meeting minutes", strShown)
            Assert.Equal("Board meeting minutes", IO.File.ReadAllText(strTarget))
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM AUDITEVENT WHERE FILEID = @ID AND EVENTID = 18", "ID", strFile))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
