Imports System.Windows.Forms
Imports Xunit

' frmSplitPDFDialog as the main window's Split PDF opens it: split at page 3 (typed), a four-page
' PDF of the grid becomes two new documents of its folder (pages 1-2 and 3-4); the original stays. With
' "At every" clicked where it is drawn, a three-page PDF split at every page becomes three documents.
Public Class FormsNZ_SG_SplitPDFDialog
    <Fact>
    Public Sub SplitAtAPageOrAtEveryPageMakesTheParts()
        Using w As New MainBWindow("Split")
            Dim strName As String = Unique("Report").Replace(" ", "_")
            Dim strId As String = w.AddDocument(strName & ".pdf", IO.File.ReadAllBytes(NewPdf("one", "two", "three", "four")))
            Dim strEvery As String = Unique("Minutes").Replace(" ", "_")
            Dim strEveryId As String = w.AddDocument(strEvery & ".pdf", IO.File.ReadAllBytes(NewPdf("one", "two", "three")))
            w.ShowCabinet(2)
            w.SelectDocument(strId)
            OnDialog("frmSplitPDFDialog") =
                Sub(f)
                    Dim frm As ZenriMex.frmSplitPDFDialog = CType(f, ZenriMex.frmSplitPDFDialog)
                    frm.rdgSplitOptions.SelectedIndex = 0
                    ' 3 typed over the 2 shown (the spinner's arrows untouched)
                    Xdo("windowfocus " & frm.Handle.ToInt64 & " " & MoveTo(frm.spnPageNo, frm.spnPageNo.ClientRectangle) & " click 1 key End BackSpace type 3")
                    frm.btnOK.PerformClick()
                End Sub
            w.Frm.popmnuSplitPdf.PerformClick()
            Assert.Equal("3", Scalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME STARTING WITH @N", "F", w.CabinetId, "N", strName))
            For Each p In {(1, 2), (2, 2)}
                Dim data As Byte() = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", New ArrayList From {"F", "N"}, New ArrayList From {w.CabinetId, strName & "_" & p.Item1 & ".pdf"}, True), Byte())
                Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(New IO.MemoryStream(data), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                    Assert.Equal(p.Item2, doc.PageCount)
                End Using
            Next
            w.SelectDocument(strEveryId)
            OnDialog("frmSplitPDFDialog") =
                Sub(f)
                    Dim frm As ZenriMex.frmSplitPDFDialog = CType(f, ZenriMex.frmSplitPDFDialog)
                    ChooseOption(frm.rdgSplitOptions, 1)
                    frm.btnOK.PerformClick()
                End Sub
            w.Frm.popmnuSplitPdf.PerformClick()
            Assert.Equal("3", Scalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME STARTING WITH @N", "F", w.CabinetId, "N", strEvery & "_"))
        End Using
    End Sub
End Class
