Imports Xunit

' The main window's load: the first tab
' it opens on the vault is set up as a tab chosen later is, so the extended filter, which only
' search results and some places offer, is not shown there.
Public Class MainTests_E_SearchWindowLoad
    <Fact>
    Public Sub TheFirstTabOnTheVaultHasNoExtendedFilter()
        Using w As New MainBWindow("Window load")
            Assert.Equal(0, w.Frm.tcmain.SelectedTabPageIndex)
            Assert.Equal("DV", CStr(w.Frm.trvExplorer.FocusedNode.Tag))
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Never, w.Frm.tbtnExtFilter.Visibility)
        End Using
    End Sub
End Class
