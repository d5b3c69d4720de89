Imports System.Reflection
Imports DevExpress.XtraBars
Imports Xunit

' The main window's bars as a user sees and clicks them: every tool bar entry is the one
' a click at the place it is drawn lands on, so PDF Options, clicked where it stands, gives its menu,
' whose Advance Edit (clicked where it stands) opens the focused PDF in the full PDF editor; the
' items its menus show have readable captions, none blank or the item's name; and the windows its
' commands open (Advanced Search, Burn to CD/DVD, New File from Template, New Folder, the full PDF
' editor, Check In, New > Cabinet's wizard) fit a 1600x1000 screen and show no caption that is blank
' or a control's name.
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

    ''' <summary>A window larger than a 1600x1000 screen, and the controls it shows whose caption is their name or, on a button or check box, blank.</summary>
    Private Shared Sub Look(ByVal c As Control, ByVal unreadable As List(Of String))
        If TypeOf c Is Form AndAlso (c.Width > 1600 OrElse c.Height > 1000) Then unreadable.Add(c.Name & " " & c.Size.ToString)
        For Each child As Control In c.Controls
            If Not child.Visible Then Continue For
            Dim blnCaption As Boolean = Not (TypeOf child Is DevExpress.XtraEditors.GroupControl AndAlso Not CType(child, DevExpress.XtraEditors.GroupControl).ShowCaption)
            If child.Name <> "" AndAlso blnCaption AndAlso (child.Text.Replace(" ", "").Equals(child.Name, StringComparison.OrdinalIgnoreCase) OrElse (child.Text.Trim = "" AndAlso (TypeOf child Is Button OrElse TypeOf child Is DevExpress.XtraEditors.CheckEdit))) Then unreadable.Add(c.FindForm.Name & "." & child.Name)
            Look(child, unreadable)
        Next
    End Sub

    <Fact>
    Public Sub WindowsOfTheCommandsFitTheScreenWithReadableCaptions()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim original() As Byte = Nothing
            Dim strId As String = FormsNZ_Pdf_PdfEditor.SelectedPdf(frm, "looks", original)
            Dim unreadable As New List(Of String)
            For Each strForm As String In {"frmSearch", "frmBurnToCD", "frmCreateFileFromTemplate", "frmNewfolder"}
                OnDialog(strForm) = Sub(f) f.BeginInvoke(Sub()
                                                             Look(f, unreadable)
                                                             f.Close()
                                                         End Sub)
            Next
            frm.tbtnAdvSearch.PerformClick()
            frm.mnuBurnToCDDVD.PerformClick()
            frm.popupNewFile.PerformClick()
            frm.tbtnNewFolder.PerformClick()
            frm.tbtnsubAdvanceEdit.PerformClick()
            Dim editor As Form = Application.OpenForms.OfType(Of ZenriMex.frmPDFEditor_X).Single
            Look(editor, unreadable)
            editor.Dispose()
            ' the PDF, checked out for the editor, checked in from the grid's menu: each page of the dialog
            OnDialog("frmCheckin_new") = Sub(f) f.BeginInvoke(Sub()
                                                                  Dim tabs As DevExpress.XtraTab.XtraTabControl = CType(f, ZenriMex.frmCheckin_new).tcCheckIn
                                                                  For Each page As DevExpress.XtraTab.XtraTabPage In tabs.TabPages
                                                                      tabs.SelectedTabPage = page
                                                                      Look(f, unreadable)
                                                                  Next
                                                                  f.Close()
                                                              End Sub)
            SelectRows(frm, Scalar("SELECT FILENAME FROM CONTAINER WHERE FILEID = @I", "I", strId))
            frm.popCheckInGrid.PerformClick()
            ' New > Cabinet on Documents: each page of the wizard, reached with Next
            OnDialog("frmCabinetWizard") = Sub(f) f.BeginInvoke(Sub()
                                                                    Dim wizard As ZenriMex.frmCabinetWizard = CType(f, ZenriMex.frmCabinetWizard)
                                                                    Look(f, unreadable)
                                                                    While wizard.cmdNext.Enabled
                                                                        wizard.cmdNext.PerformClick()
                                                                        Look(f, unreadable)
                                                                    End While
                                                                    f.Close()
                                                                End Sub)
            frm.trvExplorer.SetFocusedNode(frm.Getnode("DV"))
            frm.popupNewCabFolder.PerformClick()
            Assert.Empty(OnDialog)
            Assert.Empty(unreadable)
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
