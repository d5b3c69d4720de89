Imports System.Windows.Forms
Imports Xunit

' What a new user (the seeded settings, no settings file of the client) gets from the main window:
' View of a PDF hands the copy on; after Tools > Options' OK a document is checked out
' and the Filling Area shows the rows' colours; the menus come back after a search;
' Search Options opens; a custom report made with Add/Edit Report is listed in the
' report menu and shows what its search finds.
Public Class FormsNZ_C_NewUser
    ''' <summary>Runs act with the administrator's settings put back after it (Options' OK stores them).</summary>
    Private Shared Sub KeepingSettings(ByVal act As Action)
        Dim oldXml As Object = ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT USERSETTING_XML FROM USERMASTER WHERE USERID = 'UR0001'", Nothing, Nothing, True)
        Try
            act()
        Finally
            Exec("UPDATE USERMASTER SET USERSETTING_XML = @X WHERE USERID = 'UR0001'", "X", oldXml)
            ZenriMex.MainModule.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
        End Try
    End Sub

    ''' <summary>Tools > Options, then OK (the check-out folder a new one, as the user types it; rows coloured when asked).</summary>
    Private Shared Sub OptionsOk(ByVal frm As ZenriMex.frmMain, ByVal blnEvenRows As Boolean)
        OnDialog("frmOptions") = Sub(f) f.BeginInvoke(Sub()
                                                          Dim dlg As ZenriMex.frmOptions = CType(f, ZenriMex.frmOptions)
                                                          dlg.txtChkFld.Text = IO.Path.Combine(IO.Path.GetTempPath(), "nzc" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
                                                          dlg.chkRowColor.Checked = blnEvenRows
                                                          dlg.chkEvenRows.Checked = blnEvenRows
                                                          dlg.cmdOk.PerformClick()
                                                      End Sub)
        frm.mnuOptions.PerformClick()
    End Sub

    <Fact>
    Public Sub ViewOfAPdfHandsTheCopyOnWithoutASettingsFile()
        Using w As New MainBWindow("View new user")
            Dim strId As String = w.AddDocument(Unique("Lease") & ".pdf", IO.File.ReadAllBytes(NewPdf("lease")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            Dim strLog As String = DVCommon.ModMain.LogFilePath(DVCommon.ModMain.LogLocation.Client)
            Dim lngStart As Long = If(IO.File.Exists(strLog), New IO.FileInfo(strLog).Length, 0)
            w.Frm.popViewGrid.PerformClick()
            Dim strLogged As String = IO.File.ReadAllText(strLog)
            If strLogged.Length >= lngStart Then strLogged = strLogged.Substring(CInt(lngStart))
            ' the copy viewed is kept as open, and the setting of the PDF editor read as a fresh install has it
            Assert.Contains(strId, ZenriMex.MainModule.HashOpenDocuments.Values.Cast(Of Object).Select(Function(o) CStr(o)))
            Assert.DoesNotContain("InvalidCastException", strLogged)
        End Using
    End Sub

    <Fact>
    Public Sub AfterOptionsOkADocumentIsCheckedOut()
        KeepingSettings(Sub()
                            Using w As New MainBWindow("Options then out")
                                Dim strId As String = w.AddDocument(Unique("Plan") & ".txt", Text.Encoding.ASCII.GetBytes("plan"))
                                OptionsOk(w.Frm, False)
                                w.ShowCabinet(1)
                                w.SelectDocument(strId)
                                OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
                                w.Frm.popCheckOutGrid.PerformClick()
                                Assert.Equal("1|UR0001", Scalar("SELECT CHECKOUTFLG || '|' || CHECKOUTBY FROM CONTAINER WHERE FILEID = @I", "I", strId))
                            End Using
                        End Sub)
    End Sub

    <Fact>
    Public Sub TheFilingAreaShowsTheRowColoursChosenInOptions()
        KeepingSettings(Sub()
                            Using w As New MainBWindow("Options then filing")
                                OptionsOk(w.Frm, True)
                                w.Frm.tbtnFillingArea.PerformClick()
                                Dim frm As ZenriMex.frmWatchFolderFiling = Application.OpenForms.OfType(Of ZenriMex.frmWatchFolderFiling).Single
                                Try
                                    ' the even rows' setting read (the filing list takes it for its other rows), the settings after it too
                                    Assert.True(frm.gvFiledata.OptionsView.EnableAppearanceOddRow)
                                    Assert.Equal(-1, frm.gvFiledata.Columns("ID").VisibleIndex)
                                Finally
                                    frm.Close()
                                    frm.Dispose()
                                End Try
                            End Using
                        End Sub)
    End Sub

    <Fact>
    Public Sub TheMenusComeBackAfterASearch()
        Using w As New MainBWindow("Menus after search")
            Dim strWord As String = "Zm" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strHit As String = w.AddDocument("Note " & strWord & ".txt", Text.Encoding.ASCII.GetBytes("note"))
            w.Frm.tbtnSearchMain.EditValue = strWord
            GetType(ZenriMex.frmMain).GetMethod("repmruSearch_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w.Frm, {Nothing, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(w.Frm.repmruSearch.Buttons(0))})
            ' the search tab's list, not the list shown before it (a slow run may check between the two)
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView.RowCount > 0 AndAlso CStr(w.Frm.gvActiveView.GetRowCellValue(0, "ID")).Trim = strHit)
            Assert.Equal(strHit, CStr(w.Frm.gvActiveView.GetRowCellValue(0, "ID")).Trim)
            For Each bar As DevExpress.XtraBars.BarItem In {w.Frm.barFile, w.Frm.barEdit, w.Frm.barView, w.Frm.barTool, w.Frm.barHelp}
                Assert.True(bar.Enabled, bar.Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SearchOptionsOpensWithTheFieldsOfANewUser()
        Using w As New MainBWindow("Search options")
            Dim strFields As String = Nothing
            OnDialog("XtraForm") = Sub(f)
                                       Dim ctl As ZenriMex.SearchinTab = Inside(Of ZenriMex.SearchinTab)(f).Single
                                       strFields = ctl.chkName.Checked & "," & ctl.chkTextinFile.Checked & "," & ctl.chkIndex.Checked & "," & Screen.FromControl(f).Bounds.Contains(f.Bounds)
                                       f.Close()
                                   End Sub
            w.Frm.tbtnSearchOptions.PerformClick()
            ' the name and the text in the files looked in, as a fresh install has it; the window within the screen
            Assert.Equal("True,True,False,True", strFields)
            Assert.False(w.Frm.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub ACustomReportIsListedInTheReportMenuAndShowsWhatItFinds()
        Using w As New MainBWindow("Custom report")
            Dim strWord As String = "Zr" & Guid.NewGuid.ToString("N").Substring(0, 8)
            w.AddDocument("Invoice " & strWord & ".txt", Text.Encoding.ASCII.GetBytes("invoice"))
            w.AddDocument(Unique("Memo") & ".txt", Text.Encoding.ASCII.GetBytes("memo"))
            Dim strName As String = Unique("Invoices")
            ' Add/Edit Report: the name, the word looked for in names, the first document detail as its column, Finish
            OnDialog("frmReportWizard") = Sub(f) f.BeginInvoke(Sub()
                                                                   Dim frm As ZenriMex.frmReportWizard = CType(f, ZenriMex.frmReportWizard)
                                                                   frm.txtReportname.Text = strName
                                                                   frm.txtsearch.Text = strWord
                                                                   While Not frm.cmdAddProperty.Visible AndAlso frm.btnNext.Enabled
                                                                       frm.btnNext.PerformClick()
                                                                   End While
                                                                   frm.gvDefCol.FocusedRowHandle = 0
                                                                   frm.gvDefCol.SelectRow(0)
                                                                   GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.gdDefCol, {EventArgs.Empty})
                                                                   frm.cmdAddProperty.PerformClick()
                                                                   frm.btnfinish.PerformClick()
                                                               End Sub)
            w.Frm.popAddEditReport.PerformClick()
            ' the report menu opened, the report chosen under Custom
            Dim rows As List(Of String) = Nothing
            OnDialog("frmReportDisplay") = Sub(f)
                                               Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(f, ZenriMex.frmReportDisplay).gvReport
                                               rows = Enumerable.Range(0, view.RowCount).Select(Function(i) CStr(view.GetRowCellValue(i, "NAME"))).ToList
                                               f.Close()
                                           End Sub
            w.Frm.popupReport.ShowPopup(New Drawing.Point(10, 10))
            Dim item As DevExpress.XtraBars.BarItem = w.Frm.popupReport.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).Select(Function(l) l.Item).Single(Function(i) i.Caption = strName)
            w.Frm.popupReport.Close()
            CType(item, DevExpress.XtraBars.BarButtonItem).PerformClick()
            MainBWindow.WaitFor(Function() rows IsNot Nothing)
            Assert.Equal({"Invoice " & strWord & ".txt"}, rows)
        End Using
    End Sub
End Class
