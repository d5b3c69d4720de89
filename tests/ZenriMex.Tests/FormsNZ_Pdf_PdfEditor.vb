Imports Xunit

' frmPdfEditor's check-in: the grid's PDF opened for editing from the main window's
' PDF > Reorder (checked out into the user's check-out folder), a page rotated, then Check In; its
' Edit > Search finds a word in it.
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
        Dim editors As New List(Of ZenriMex.frmPdfEditor)
        Try
            ' two PDFs, each opened from the grid (PDF > Reorder, the order left as it is), a page rotated and saved
            Dim originals As New List(Of Byte())
            Dim ids As New List(Of String)
            For Each strName As String In {"scan", "letter"}
                Dim original() As Byte = Nothing
                ids.Add(SelectedPdf(frm, strName, original))
                originals.Add(original)
                OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
                OnDialog("frmPDFReorderAdv") = Sub(f) f.DialogResult = DialogResult.Cancel
                frm.popReorderGrid.PerformClick()
                editors.Add(Application.OpenForms.OfType(Of ZenriMex.frmPdfEditor).Except(editors).Single)
                Assert.Equal("1|UR0001", Scalar("SELECT CHECKOUTFLG || '|' || CHECKOUTBY FROM CONTAINER WHERE FILEID = @I", "I", ids.Last))
                editors.Last.btnrotateright.PerformClick()
                editors.Last.btnsave.PerformClick()
            Next
            ' each editor's Check In (the grid showing the second PDF): the check-in dialog, a new version chosen
            For i As Integer = 0 To 1
                OnDialog("frmCheckin_new") = Sub(f)
                                                 CType(f, ZenriMex.frmCheckin_new).chkNewVersion.Checked = True
                                                 CType(f, ZenriMex.frmCheckin_new).btnOk.PerformClick()
                                             End Sub
                editors(i).btnCheck_In.PerformClick()
                Assert.True(editors(i).IsDisposed)
                Assert.Equal("0|2", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS FROM CONTAINER WHERE FILEID = @I", "I", ids(i)))
                Dim bytes() As Byte = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = '" & ids(i) & "'", False), Byte())
                Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(New IO.MemoryStream(bytes), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                    Assert.Equal(2, doc.PageCount)
                    Assert.Equal(90, doc.Pages(0).Rotate)
                    Assert.Equal(0, doc.Pages(1).Rotate)
                End Using
                ' The content replaced is kept as version 1.
                Assert.Equal(originals(i), CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = '" & ids(i) & "V0001'", False), Byte()))
            Next
        Finally
            For Each editor As Form In editors
                If Not editor.IsDisposed Then editor.Dispose()
            Next
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub EditSearchGoesToThePageTheWordStandsOn()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim editor As ZenriMex.frmPdfEditor = Nothing
        Try
            Dim original() As Byte = Nothing
            SelectedPdf(frm, "pages", original)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            OnDialog("frmPDFReorderAdv") = Sub(f) f.DialogResult = DialogResult.Cancel
            frm.popReorderGrid.PerformClick()
            editor = Application.OpenForms.OfType(Of ZenriMex.frmPdfEditor).Single
            ' Edit > Search: Forward, the second page's word
            editor.btnSearch.PerformClick()
            Dim find As ZenriMex.frmpdfFind = Application.OpenForms.OfType(Of ZenriMex.frmpdfFind).Single
            find.rgrpDirection.SelectedIndex = 0
            find.mruFind.Text = "bravo"
            find.btnSearch.PerformClick()
            Assert.Equal(2, editor.AxVSPDFEdit1.CurrentPage)
        Finally
            If editor IsNot Nothing AndAlso Not editor.IsDisposed Then editor.Dispose()
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub EditSearchOfTheFirstOfTwoEditorsGoesToItsOwnPage()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim editors As New List(Of ZenriMex.frmPdfEditor)
        Try
            ' two PDFs opened with PDF > Reorder, then the first editor clicked and its Edit > Search for its second page's word
            For Each strName As String In {"finda", "findb"}
                Dim original() As Byte = Nothing
                SelectedPdf(frm, strName, original)
                OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
                OnDialog("frmPDFReorderAdv") = Sub(f) f.DialogResult = DialogResult.Cancel
                frm.popReorderGrid.PerformClick()
                editors.Add(Application.OpenForms.OfType(Of ZenriMex.frmPdfEditor).Except(editors).Single)
            Next
            ' the first editor clicked: with no window manager (as in CI) X tells Mono of no activation, so the window is
            ' handed the WM_ACTIVATE that Mono's X driver gives it on that click
            Dim wndProc As Reflection.MethodInfo = GetType(Form).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            wndProc.Invoke(editors(0), {Windows.Forms.Message.Create(editors(0).Handle, &H6, New IntPtr(1), IntPtr.Zero)})
            editors(0).btnSearch.PerformClick()
            Dim find As ZenriMex.frmpdfFind = Application.OpenForms.OfType(Of ZenriMex.frmpdfFind).Single
            find.rgrpDirection.SelectedIndex = 0
            find.mruFind.Text = "bravo"
            find.btnSearch.PerformClick()
            Assert.Equal(2, editors(0).AxVSPDFEdit1.CurrentPage)
            Assert.Equal(1, editors(1).AxVSPDFEdit1.CurrentPage)
        Finally
            For Each f As Form In editors.Cast(Of Form).Concat(Application.OpenForms.OfType(Of ZenriMex.frmpdfFind).ToList)
                If Not f.IsDisposed Then f.Dispose()
            Next
            CloseMain(frm)
        End Try
    End Sub
End Class
