Imports Xunit

' My Workspace: a document added to the favourites with the grid's Add to Favorites is
' listed under Favorites > Favorite Files, and only there, not the cabinet's other document.
Public Class MainTests_C_Workspace
    <Fact>
    Public Sub AFavouriteDocumentIsListedInFavoriteFiles()
        Using w As New MainBWindow("Favourites")
            Dim strFav As String = w.AddDocument(Unique("Price list") & ".pdf", IO.File.ReadAllBytes(NewPdf("prices")))
            Dim strOther As String = w.AddDocument(Unique("Memo") & ".pdf", IO.File.ReadAllBytes(NewPdf("memo")))
            w.ShowCabinet(2)
            w.SelectDocument(strFav)
            w.Frm.popAddToFav.PerformClick()

            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = w.Frm.trvExplorer.FindNodeByFieldValue("PATH", "MWFL")
            Assert.NotNull(node)
            w.Frm.trvExplorer.SetFocusedNode(node)
            Dim ids As New List(Of String)
            MainBWindow.WaitFor(Function()
                                    ids.Clear()
                                    If w.Frm.gvActiveView Is Nothing OrElse w.Frm.gvActiveView.Columns("ID") Is Nothing Then Return False
                                    For i As Integer = 0 To w.Frm.gvActiveView.RowCount - 1
                                        ids.Add(CStr(w.Frm.gvActiveView.GetRowCellValue(i, "ID") & "").Trim)
                                    Next
                                    Return ids.Contains(strFav)
                                End Function)
            Assert.Contains(strFav, ids)
            Assert.DoesNotContain(strOther, ids)
        End Using
    End Sub

    <Fact>
    Public Sub AFavouriteDocumentIsOnTheFavouritesBarsFilesMenuOfAWindowStartedAfresh()
        Dim strFav As String
        Using w As New MainBWindow("Favourite file")
            strFav = w.AddDocument(Unique("Rates") & ".pdf", IO.File.ReadAllBytes(NewPdf("rates")))
            w.ShowCabinet(1)
            w.SelectDocument(strFav)
            w.Frm.popAddToFav.PerformClick()
        End Using
        Using w As New MainBWindow("Favourite file again")
            ' the bar's Files menu, shown, holds the document; its item shows the document's folder
            Assert.True(w.Frm.toolFavBar.Items.Cast(Of Windows.Forms.ToolStripItem).Single(Function(i) i.Name = w.Frm.mnuFavFiles.Name).Available)
            w.Frm.mnuFavFiles.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).Single(Function(l) CStr(l.Item.Tag) = strFav).Item.PerformClick()
            MainBWindow.WaitFor(Function() MainTests_B_Search.GridIds(w.Frm).Contains(strFav))
            Assert.Contains(strFav, MainTests_B_Search.GridIds(w.Frm))
        End Using
    End Sub
End Class
