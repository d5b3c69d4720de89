Imports Xunit

' frmPdfEditor's check-in (J-018-N17): the grid's PDF opened for editing from the main window's
' Edit PDF (checked out into the user's check-out folder), a page rotated, then Check In.
Public Class FormsNZ_Pdf_PdfEditor
    ''' <summary>A two-page PDF named strName in a new cabinet, shown and selected in the main window's grid; its id, and its content in original.</summary>
    Friend Shared Function SelectedPdf(ByVal frm As ZenriMex.frmMain, ByVal strName As String, ByRef original() As Byte) As String
        Dim strDoc As String = Unique(strName) & ".pdf"
        Dim strId As String = NewDocument(NewCabinet(Unique("Pdf")), strDoc, "")
        original = IO.File.ReadAllBytes(NewPdf("alpha", "bravo"))
        Exec("UPDATE CONTAINER SET DOCUMENT = @D, FILESIZE = @S WHERE FILEID = @I", "D", original, "S", original.Length, "I", strId)
        ShowFolder(frm, CStr(Scalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID = @I", "I", strId)).Trim)
        SelectRows(frm, strDoc)
        Return strId
    End Function

    <Fact>
    Public Sub CheckInStoresTheRotatedPdfAsANewVersion()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim original() As Byte = Nothing
            Dim strId As String = SelectedPdf(frm, "scan", original)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.popEditpdfgrid.PerformClick()
            Dim editor As ZenriMex.frmPdfEditor = Application.OpenForms.OfType(Of ZenriMex.frmPdfEditor).Single
            Try
                Assert.Equal("1|UR0001", Scalar("SELECT CHECKOUTFLG || '|' || CHECKOUTBY FROM CONTAINER WHERE FILEID = @I", "I", strId))
                ' the load went on past the side panels' layout (a new user has none kept) to the notes
                Assert.Equal(strId, editor.DocNotesWindow.FileFolderId)
                editor.tbtnrotateright.PerformClick()
                editor.tbtnCheck_In.PerformClick()
                Assert.True(editor.IsDisposed)
            Finally
                If Not editor.IsDisposed Then editor.Dispose()
            End Try
            Assert.Equal("0|2", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Dim bytes() As Byte = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = '" & strId & "'", False), Byte())
            Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(New IO.MemoryStream(bytes), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(2, doc.PageCount)
                Assert.Equal(90, doc.Pages(0).Rotate)
                Assert.Equal(0, doc.Pages(1).Rotate)
            End Using
            ' The content replaced is kept as version 1.
            Assert.Equal(original, CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = '" & strId & "V0001'", False), Byte()))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
