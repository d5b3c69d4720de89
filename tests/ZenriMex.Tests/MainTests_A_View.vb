Imports Xunit

' frmMain's view of the grid and its panels: the extension filter, the bottom panel shown
' and hidden with the Audit Trail tab of the focused document, and a document
' added to the user's favourites and taken out again; the grid's menu as the selected
' document's check-out makes it; thumbnails and details of the grid; the
' bottom panel's Security tab; the right-hand panel shown from the View menu, its index
' values edited and saved.
Public Class MainTests_A_View

    <Fact>
    Public Sub TheExtensionFilterHidesTheKindUntickedAndTheButtonShowsAllAgain()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Filter"))
            Dim strPdf As String = Unique("scan") & ".pdf", strTxt As String = Unique("note") & ".txt"
            NewDocument(strCab, strPdf, "%PDF-1.4")
            NewDocument(strCab, strTxt, "note")
            ShowFolder(frm, strCab)
            frm.mnuFilterText.PerformClick()
            Assert.Equal({strPdf}, GridNames(frm).ToArray)
            frm.tbtnExtFilter.PerformClick()
            Assert.Equal({strPdf, strTxt}.OrderBy(Function(s) s, StringComparer.Ordinal), GridNames(frm).OrderBy(Function(s) s, StringComparer.Ordinal))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AuditTrailShowsTheDocumentsEventsInTheBottomPanelWhichTheMenuHides()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Audit"))
            Dim strDoc As String = Unique("audited") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "audited")
            Exec("INSERT INTO AUDITEVENT (FILEID, USERID, EVENTID, EVENTTIME, FLG, REMARKS, ACCESS) VALUES (@I, 'UR0001', @E, CURRENT_TIMESTAMP, 2, 'looked at', 0)",
                 "I", strId, "E", CInt(ZenriMex.MainModule.AuditEvent.Viewed))
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            frm.popAudittrailGrid.PerformClick()
            Assert.True(frm.PnlBottom.Visible)
            Assert.Equal("TPAUDITTRAIL", frm.TabInfo.SelectedTabPage.Name.ToUpperInvariant)
            Dim dt As DataTable = CType(frm.gdAudittrail.DataSource, DataTable)
            Assert.Contains(dt.Rows.Cast(Of DataRow), Function(r) r.ItemArray.Any(Function(v) CStr(v & "") = "looked at"))

            frm.mnuBtmPnl.PerformClick()
            Assert.False(frm.mnuBtmPnl.Checked)
            Assert.False(frm.PnlBottom.Visible)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AddToFavoritesAndRemoveFromFavorites()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Fav"))
            Dim strDoc As String = Unique("often used") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "often")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            frm.popAddToFav.PerformClick()
            Assert.Equal(strDoc, Scalar("SELECT FFNAME FROM FAVORITES WHERE USERID = 'UR0001' AND FFID = @I", "I", strId))
            SelectRows(frm, strDoc)
            frm.popRemoveFav.PerformClick()
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM FAVORITES WHERE USERID = 'UR0001' AND FFID = @I", "I", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub TheGridsMenuFollowsTheSelectedDocumentsCheckOut()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Menus"))
            Dim strFree As String = Unique("free") & ".txt", strOut As String = Unique("held") & ".txt"
            NewDocument(strCab, strFree, "free")
            Dim strOutId As String = NewDocument(strCab, strOut, "held")
            Exec("UPDATE CONTAINER SET CHECKOUTFLG = 1, CHECKOUTBY = @U WHERE FILEID = @I", "U", NewUser("Menu Holder"), "I", strOutId)
            ShowFolder(frm, strCab)
            SelectRows(frm, strFree)
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Always, frm.popCheckOutGrid.Visibility)
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Never, frm.popCheckInGrid.Visibility)
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Never, frm.popRequestCheckIn.Visibility)
            Assert.True(frm.popCutGrid.Enabled)
            SelectRows(frm, strOut)
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Never, frm.popCheckOutGrid.Visibility)
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Always, frm.popRequestCheckIn.Visibility)
            Assert.False(frm.popCutGrid.Enabled)
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Never, frm.popRenameGrid.Visibility)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ThumbnailsShowTheFolderAsCardsAndDetailsBringsTheListBack()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Cards"))
            Dim strDoc As String = Unique("card") & ".txt"
            NewDocument(strCab, strDoc, "card")
            ShowFolder(frm, strCab)
            frm.tbtnthumbnails.PerformClick()
            Assert.IsType(Of DevExpress.XtraGrid.Views.Layout.LayoutView)(frm.gvActiveView)
            Assert.Equal({strDoc}, GridNames(frm).ToArray)
            Assert.Equal("75", Scalar("SELECT ORDERID FROM FOLDERSETTING WHERE FOLDERID = @F AND USERID = 'UR0001' AND PROPERTYID = 'TH0000'", "F", strCab))
            frm.tbtnDetail.PerformClick()
            Assert.IsType(Of DevExpress.XtraGrid.Views.Grid.GridView)(frm.gvActiveView)
            Assert.Equal({strDoc}, GridNames(frm).ToArray)
        Finally
            If ZenriMex.MainModule.blnthumbnail Then frm.tbtnDetail.PerformClick()
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub TheBottomPanelsSecurityTabListsWhoHasRightsOnTheDocument()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Rights"))
            Dim strDoc As String = Unique("secured") & ".txt"
            NewDocument(strCab, strDoc, "secured")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            If Not frm.mnuBtmPnl.Checked Then frm.mnuBtmPnl.PerformClick()
            Assert.True(frm.PnlBottom.Visible)
            frm.TabInfo.SelectedTabPage = frm.TabInfo.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage).First(Function(p) p.Name.ToUpperInvariant = "TPSECURITY")
            Dim dt As DataTable = CType(frm.gdRight.DataSource, DataTable)
            Assert.Contains(dt.Rows.Cast(Of DataRow), Function(r) r.ItemArray.Any(Function(v) CStr(v & "").Trim = "admin" OrElse CStr(v & "").Trim = "UR0001"))
        Finally
            If frm.mnuBtmPnl.Checked Then frm.mnuBtmPnl.PerformClick()
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub TheRightPanelsProfileIsEditedAndSaved()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim blnWasShown As Boolean = frm.mnuChkProfile.Checked
        Try
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES (@P, 'Customer', 'Text')", "P", "PRV" & k)
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES (@F, 'Invoice')", "F", "PFV" & k)
            Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES (@F, @P, 1)", "F", "PFV" & k, "P", "PRV" & k)
            Dim strCab As String = NewCabinet(Unique("Index"))
            Dim strDoc As String = Unique("invoice") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "invoice")
            Exec("UPDATE CONTAINER SET PROFID = @F WHERE FILEID = @I", "F", "PFV" & k, "I", strId)
            Exec("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES (@I, @P, 'Old Ltd')", "I", strId, "P", "PRV" & k)
            ShowFolder(frm, strCab)
            If frm.mnuChkProfile.Checked Then frm.mnuChkProfile.PerformClick()
            frm.mnuChkProfile.PerformClick()
            ' The document's row clicked, then the panel's Edit Profile and Save where they are drawn.
            Dim grid As DevExpress.XtraGrid.GridControl = frm.gvActiveView.GridControl
            Xdo("windowraise " & frm.Handle.ToInt64 & " windowfocus " & frm.Handle.ToInt64 & " " & MoveTo(grid, grid.GetCellDisplayRectangle(frm.gvActiveView.Columns("NAME").Index, GridNames(frm).IndexOf(strDoc), False)) & " click 1")
            Assert.Equal("Invoice", frm.grpProfile.Text)
            Assert.Equal("Old Ltd", CStr(frm.ProfPropRightPanel.gvProfile.GetRowCellValue(0, "PROPERTYVALUE")))
            Xdo(MoveTo(frm.cmdEditProfile, frm.cmdEditProfile.ClientRectangle) & " click 1")
            Assert.True(frm.ProfPropRightPanel.AllowEdit)
            frm.ProfPropRightPanel.gvProfile.SetRowCellValue(0, "PROPERTYVALUE", "Acme")
            Xdo(MoveTo(frm.cmdsaveprof, frm.cmdsaveprof.ClientRectangle) & " click 1")
            Assert.Equal("Acme", Scalar("SELECT PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID = @I AND PROPERTYID = @P", "I", strId, "P", "PRV" & k))
            Assert.False(frm.ProfPropRightPanel.AllowEdit)
        Finally
            If frm.mnuChkProfile.Checked <> blnWasShown Then frm.mnuChkProfile.PerformClick()
            CloseMain(frm)
        End Try
    End Sub
End Class
