Imports Xunit

' frmpdfFind on the viewer: the next place the text stands, from the viewer's page on; other text
' searched after a hit is found from its first match.
Public Class FormsNZ_PdfFindTests
    <Fact>
    Public Sub FindGoesToThePageTheTextIsOn()
        Start()
        Using viewer As New ZenriMex.frmPDFViewer
            viewer.Show()
            viewer.GdViewer1.DisplayFromFile(NewPdf("alpha", "invoice 42", "charlie"))
            Using frm As New ZenriMex.frmpdfFind(True, viewer)
                frm.Show()
                frm.mruFind.Text = "INVOICE"
                frm.btnSearch_Click(Nothing, Nothing)
                Assert.True(frm.blnfoundstr)
                Assert.Equal(2, viewer.GdViewer1.CurrentPage)
                frm.chkCase.Checked = True
                frm.Occurrence = 1
                frm.btnSearch_Click(Nothing, Nothing)
                Assert.False(frm.blnfoundstr)
                ' after a hit, other text searched: its first match on the page of that hit
                frm.chkCase.Checked = False
                frm.btnSearch_Click(Nothing, Nothing)
                frm.mruFind.Text = "42"
                frm.btnSearch_Click(Nothing, Nothing)
                Assert.True(frm.blnfoundstr)
                Assert.Equal(2, viewer.GdViewer1.CurrentPage)
            End Using
        End Using
    End Sub
End Class
