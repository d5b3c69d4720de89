Imports System.Reflection
Imports DevExpress.XtraBars
Imports Xunit

' The main window's bars as a user sees and clicks them (issue 38): every tool bar entry is the one
' a click at the place it is drawn lands on, so PDF Options, clicked where it stands, gives its menu,
' whose Advance Edit (clicked where it stands) opens the focused PDF in the full PDF editor; and the
' items its menus show have readable captions, none blank or the item's name.
Public Class MainTests_I_Bars

    ''' <summary>The entry a click at the middle of this entry lands on.</summary>
    Private Shared Function Hit(ByVal entry As ToolStripItem) As ToolStripItem
        Return entry.Owner.GetItemAt(entry.Bounds.X + entry.Bounds.Width \ 2, entry.Bounds.Y + entry.Bounds.Height \ 2)
    End Function

    <Fact>
    Public Sub ToolBarEntriesAreClickedWhereDrawnAndPdfOptionsReachesAdvanceEdit()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim original() As Byte = Nothing
            FormsNZ_Pdf_PdfEditor.SelectedPdf(frm, "bars", original)
            frm.tbMain.Refresh()
            For Each entry As ToolStripItem In frm.tbMain.Items
                If entry.Available AndAlso entry.Placement = ToolStripItemPlacement.Main Then Assert.Same(entry, Hit(entry))
            Next
            Dim pdf As ToolStripDropDownItem = frm.tbMain.Items.OfType(Of ToolStripDropDownItem).Single(Function(i) i.Text = "PDF Options")
            Assert.Equal(ToolStripItemPlacement.Main, pdf.Placement)
            pdf.ShowDropDown()
            Dim edit As ToolStripItem = pdf.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Advance Edit")
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            Hit(edit).PerformClick()
            pdf.HideDropDown()
            Application.OpenForms.OfType(Of ZenriMex.frmPDFEditor_X).Single.Dispose()
        Finally
            CloseMain(frm)
        End Try
    End Sub

    ''' <summary>The designer's items a menu shows (and those of its submenus) whose caption is blank or their name.</summary>
    Private Shared Sub Walk(ByVal links As BarItemLinkCollection, ByVal unreadable As List(Of String))
        For Each link As BarItemLink In links
            Dim item As BarItem = link.Item
            If Not link.Visible OrElse item.Visibility = BarItemVisibility.Never OrElse TypeOf item Is BarStaticItem Then Continue For
            If item.Caption.Trim = "" OrElse (item.Name <> "" AndAlso item.Caption.Replace(" ", "").Equals(item.Name, StringComparison.OrdinalIgnoreCase)) Then unreadable.Add(item.Name)
            If TypeOf item Is BarLinkContainerItem Then Walk(CType(item, BarLinkContainerItem).ItemLinks, unreadable)
        Next
    End Sub

    <Fact>
    Public Sub MenuItemsShownHaveReadableCaptions()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim unreadable As New List(Of String)
            Walk(frm.MainMenu.ItemLinks, unreadable)
            For Each menu As PropertyInfo In frm.GetType.GetProperties(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Where(Function(p) p.PropertyType Is GetType(PopupMenu))
                If menu.GetValue(frm) IsNot Nothing Then Walk(CType(menu.GetValue(frm), PopupMenu).ItemLinks, unreadable)
            Next
            Assert.Empty(unreadable)
            Assert.Equal("Task Out", frm.mnuTaskOut.Caption)
            Assert.Equal("Personal Task", frm.mnuPersonal.Caption)
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
