Imports System.Windows.Forms
Imports Xunit

' frmPdfEditor (a PDF checked out for editing, as the client's FileOpen opens it) and the dialogs
' its menus open.
Public Class FormsNZ_PdfEditorTests
    Private Shared Function OpenEditor(ByVal strFile As String) As ZenriMex.frmPdfEditor
        StartClient()
        Dim frm As New ZenriMex.frmPdfEditor("\FD00000001\FL00000001", strFile, False, "")
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub ReorderPutsTheLastPageFirst()
        Dim strFile As String = NewPdf("alpha", "bravo", "charlie")
        Using frm As ZenriMex.frmPdfEditor = OpenEditor(strFile)
            OnDialog("frmPDFReorderAdv") = Sub(f)
                                               Dim dlg = DirectCast(f, ZenriMex.frmPDFReorderAdv)
                                               dlg.lstPages.SelectedIndex = 2
                                               dlg.MoveTo(0)
                                               dlg.btnOK_Click(Nothing, Nothing)
                                           End Sub
            frm.tbtnReorder.PerformClick()
            frm.AxVSPDFEdit1.CurrentPage = 1
            Assert.Contains("charlie", frm.AxVSPDFEdit1.getPageText())
            Assert.Equal(3, frm.AxVSPDFEdit1.pageCount)
        End Using
    End Sub

    <Fact>
    Public Sub MergeAddsTheOtherPdfsPagesAtTheEnd()
        Dim strFile As String = NewPdf("alpha")
        Dim strOther As String = NewPdf("xray", "yankee")
        Using frm As ZenriMex.frmPdfEditor = OpenEditor(strFile)
            OnDialog("frmPdfMerge") = Sub(f)
                                          Dim dlg = DirectCast(f, ZenriMex.frmPdfMerge)
                                          dlg.strfladrs = strOther
                                          dlg.btnOK.PerformClick()
                                      End Sub
            frm.tbtnMerge.PerformClick()
            Assert.Equal(3, frm.AxVSPDFEdit1.pageCount)
            frm.AxVSPDFEdit1.CurrentPage = 3
            Assert.Contains("yankee", frm.AxVSPDFEdit1.getPageText())
        End Using
    End Sub

    <Fact>
    Public Sub OwnStampIsKeptAndOffered()
        Dim strText As String = Unique("PAID")
        Using frm As ZenriMex.frmPdfEditor = OpenEditor(NewPdf("alpha"))
            OnDialog("frmPdfCustomStamp") = Sub(f)
                                                Dim dlg = DirectCast(f, ZenriMex.frmPdfCustomStamp)
                                                dlg.txtText.Text = strText
                                                dlg.chkUser.Checked = True
                                                dlg.btnAdd_Click(Nothing, Nothing)
                                                dlg.CancelButton.PerformClick()
                                            End Sub
            Dim customize As DevExpress.XtraBars.BarItem = frm.tbtnstamp.ItemLinks(0).Item
            customize.PerformClick()
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM PDFSTAMP WHERE STAMPTEXT = @T AND USEUSER = 1 AND ISSYSTEM = 0", "T", strText))
            Dim dynamic As DevExpress.XtraBars.BarSubItem = DirectCast(frm.tbtnstamp.ItemLinks(2).Item, DevExpress.XtraBars.BarSubItem)
            Assert.Contains(dynamic.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink), Function(l) l.Item.Caption.StartsWith(strText))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteOfAPageRangeRemovesThosePages()
        Using frm As ZenriMex.frmPdfEditor = OpenEditor(NewPdf("alpha", "bravo", "charlie"))
            OnDialog("frmPdfDelete") = Sub(f) f.BeginInvoke(Sub()
                                                            Dim dlg = DirectCast(f, ZenriMex.frmPdfDelete)
                                                            dlg.rdgrpDelete.SelectedIndex = 1
                                                            dlg.spnFrom.EditValue = 2
                                                            dlg.spnTo.EditValue = 3
                                                            dlg.btnOk.PerformClick()
                                                            ' (a range refused leaves the dialog open: it is cancelled)
                                                            If dlg.DialogResult <> DialogResult.OK Then dlg.DialogResult = DialogResult.Cancel
                                                        End Sub)
            Answers.Enqueue(DialogResult.Yes)
            frm.tbtnDeletePg.PerformClick()
            Assert.Equal(1, frm.AxVSPDFEdit1.pageCount)
        End Using
    End Sub

    <Fact>
    Public Sub SplitGivesTheNewDocumentThePagesFromTheSplitPageOn()
        StartClient()
        Dim strFolder As String = NewCabinet(Unique("Split"))
        Dim strId As String = NewDocument(strFolder, Unique("split") & ".pdf", "")
        Exec("UPDATE CONTAINER SET PROFID = 'PF0001' WHERE FILEID = @I", "I", strId)
        Dim strName As String = Unique("part")
        Using frm As New ZenriMex.frmPdfEditor("\" & strFolder & "\" & strId, NewPdf("alpha", "bravo", "charlie"), False, "")
            frm.Show()
            OnDialog("frmPdfExtract") = Sub(f)
                                            Dim dlg = DirectCast(f, ZenriMex.frmPdfExtract)
                                            dlg.rdgSplt.SelectedIndex = 1
                                            dlg.spnSplit.EditValue = 2
                                            dlg.mrufilename.Text = strName
                                            dlg.btnOK.PerformClick()
                                        End Sub
            frm.tbtnSplit.PerformClick()
            Assert.Equal(1, frm.AxVSPDFEdit1.pageCount)
        End Using
        Dim bytes() As Byte = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILENAME = '" & strName & ".pdf'", False), Byte())
        Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(New IO.MemoryStream(bytes), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Assert.Equal(2, doc.PageCount)
        End Using
    End Sub
End Class
