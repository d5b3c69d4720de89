Imports Xunit

' frmMain's commands on the grid's document: Open, Properties, Edit Description,
' flags and their pictures, the version history of the bottom panel; Change Profile
' to an auto-filing profile.
Public Class MainTests_A_Docs

    ''' <summary>The window on a new cabinet whose one document is selected in the grid.</summary>
    Private Shared Function OnDocument(ByVal strName As String, ByVal strContent As String, ByRef strId As String) As ZenriMex.frmMain
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim strCab As String = NewCabinet(Unique("Docs"))
        strId = NewDocument(strCab, strName, strContent)
        ShowFolder(frm, strCab)
        SelectRows(frm, strName)
        Return frm
    End Function

    ''' <summary>A new flag with that picture given to the grid's document through the Flag menu (its Popup lists the
    ''' flags), with the note in frmMakeCurrent; its id.</summary>
    Private Shared Function FlagFromTheMenu(ByVal frm As ZenriMex.frmMain, ByVal intPicture As Integer, ByVal strNote As String) As Integer
        Dim intFlag As Integer = CInt(Scalar("SELECT COALESCE(MAX(FLAGID), 0) + 1 FROM FLAGMASTER"))
        Exec("INSERT INTO FLAGMASTER (FLAGID, FLGNAME, FLAGIMAGEID) VALUES (@I, @N, @P)", "I", intFlag, "N", Unique("Flag"), "P", intPicture)
        frm.GetType.GetMethod("popFlag_Popup", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm.popFlag, EventArgs.Empty})
        OnDialog("frmMakeCurrent") = Sub(f)
                                         Dim dlg As ZenriMex.frmMakeCurrent = CType(f, ZenriMex.frmMakeCurrent)
                                         dlg.tbxSavesearch.Text = strNote
                                         dlg.btnOK.PerformClick()
                                     End Sub
        frm.popFlag.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).Select(Function(l) l.Item).First(Function(i) Equals(i.Tag, intFlag)).PerformClick()
        Return intFlag
    End Function

    <Fact>
    Public Sub OpenDownloadsTheDocumentAndNotesTheView()
        Dim strId As String = Nothing, strDoc As String = Unique("notes") & ".txt"
        Dim frm As ZenriMex.frmMain = OnDocument(strDoc, "read me", strId)
        Try
            frm.popViewGrid.PerformClick()
            ' The copy to view: in the download folder, under its folder's id.
            Dim strLocal As String = ZenriMex.MainModule.strDownloadPath & "\" & Scalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID = @I", "I", strId).Trim & "\" & strDoc
            Assert.Equal("read me", IO.File.ReadAllText(strLocal))
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM AUDITEVENT WHERE FILEID = @I AND EVENTID = @E", "I", strId, "E", CInt(ZenriMex.MainModule.AuditEvent.Viewed)))
            Assert.NotEqual("", Scalar("SELECT FILEACCESSEDDATE FROM CONTAINER WHERE FILEID = @I", "I", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub TheGeneralPanelsOpenOpensTheDocumentOrTheFolderOfTheRow()
        Dim strDoc As String = Unique("minutes") & ".txt", strBoard As String = Unique("Board"), strAgenda As String = Unique("agenda") & ".txt"
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Docs"))
            NewDocument(strCab, strDoc, "minutes")
            NewDocument(NewSubfolder(strCab, strBoard), strAgenda, "agenda")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            frm.SetTab()
            Assert.True(WaitUntil(Function() frm.cmdOpenFile.Visible), "Open shown")
            frm.cmdOpenFile.PerformClick()
            ' the copy to view, as the grid's Open makes it
            Assert.Equal("minutes", IO.File.ReadAllText(ZenriMex.MainModule.strDownloadPath & "\" & strCab & "\" & strDoc))
            ' a folder's row: the folder opens
            SelectRows(frm, strBoard)
            frm.SetTab()
            Assert.True(WaitUntil(Function() frm.cmdOpenFile.Visible), "Open shown on the folder")
            frm.cmdOpenFile.PerformClick()
            Assert.True(WaitUntil(Function() GridNames(frm).Contains(strAgenda)))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub PropertiesSavesTheDescriptionTyped()
        Dim strId As String = Nothing, strDoc As String = Unique("deed") & ".txt"
        Dim frm As ZenriMex.frmMain = OnDocument(strDoc, "deed", strId)
        Try
            frm.popPropertiesGrid.PerformClick()
            Dim dlg As ZenriMex.frmEditCabinetFolder = CType(ZenriMex.MainModule.hstfrmedit(strId), ZenriMex.frmEditCabinetFolder)
            Assert.NotNull(dlg)
            WaitUntil(Function() dlg.Visible)
            Assert.Equal(strDoc, dlg.txtName.Text)
            dlg.txtDescr.Text = "signed deed"
            dlg.cmdOK.PerformClick()
            Assert.Equal("signed deed", Scalar("SELECT FILEDESC FROM CONTAINER WHERE FILEID = @I", "I", strId))
            ' Properties again: a new window.
            SelectRows(frm, strDoc)
            frm.popPropertiesGrid.PerformClick()
            Dim dlg2 As ZenriMex.frmEditCabinetFolder = CType(ZenriMex.MainModule.hstfrmedit(strId), ZenriMex.frmEditCabinetFolder)
            Assert.NotSame(dlg, dlg2)
            Assert.True(WaitUntil(Function() dlg2.Visible))
            dlg2.Close()
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub EditDescriptionStoresTheNewTextAndShowsItInTheGrid()
        Dim strId As String = Nothing, strDoc As String = Unique("lease") & ".txt"
        Dim frm As ZenriMex.frmMain = OnDocument(strDoc, "lease", strId)
        Try
            OnDialog("Form") = Sub(f)
                                   f.Controls.Find("Input", False)(0).Text = "lease of the office"
                                   CType(f, Form).AcceptButton.PerformClick()
                               End Sub
            frm.tbtnEditDesc.PerformClick()
            Assert.Equal("lease of the office", Scalar("SELECT FILEDESC FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("lease of the office", CStr(frm.gvActiveView.GetFocusedRowCellValue("DESCRIPTION")))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AFlagOfTheFlagMenuIsGivenAndClearFlagTakesItAway()
        Dim strId As String = Nothing, strDoc As String = Unique("bill") & ".txt"
        Dim frm As ZenriMex.frmMain = OnDocument(strDoc, "bill", strId)
        Try
            Dim intFlag As Integer = FlagFromTheMenu(frm, 0, "pay by Friday")
            Assert.Equal(CStr(intFlag), Scalar("SELECT FLAGID FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("pay by Friday", Scalar("SELECT REMARKS FROM AUDITEVENT WHERE FILEID = @I AND EVENTID = @E", "I", strId, "E", CInt(ZenriMex.MainModule.AuditEvent.AssignFlag)))

            SelectRows(frm, strDoc)
            OnDialog("frmClearFlag") = Sub(f) CType(f, ZenriMex.frmClearFlag).cmdSave.PerformClick()
            frm.popupClearFlag.PerformClick()
            Assert.Equal("", Scalar("SELECT FLAGID FROM CONTAINER WHERE FILEID = @I", "I", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AFlagShowsItsOwnPictureInTheListAndInTheSearchResults()
        Dim strId As String = Nothing, strDoc As String = Unique("memo") & ".txt"
        Dim frm As ZenriMex.frmMain = OnDocument(strDoc, "memo", strId)
        Try
            ' a picture other than the flag's id
            Dim intPicture As Integer = If(CInt(Scalar("SELECT COALESCE(MAX(FLAGID), 0) + 1 FROM FLAGMASTER")) = 3, 4, 3)
            FlagFromTheMenu(frm, intPicture, "check it")
            ' the folder's list, filled again
            Assert.Equal(intPicture, CInt(frm.gvActiveView.GetRowCellValue(frm.gvActiveView.LocateByValue("NAME", strDoc), "FLAGICON")))
            MainTests_B_Search.QuickSearch(frm, strDoc)
            WaitUntil(Function() CStr(frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso frm.gvActiveView.LocateByValue("NAME", strDoc) >= 0, 30)
            Assert.Equal(intPicture, CInt(frm.gvActiveView.GetRowCellValue(frm.gvActiveView.LocateByValue("NAME", strDoc), "FLAGICON")))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub VersionHistoryListsTheVersionsAndMakeCurrentRestoresAnOldOne()
        Dim strId As String = Nothing, strDoc As String = Unique("spec") & ".txt"
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Versions"))
            strId = NewDocument(strCab, strDoc, "spec two")
            Exec("UPDATE CONTAINER SET VERSIONS = 2 WHERE FILEID = @I", "I", strId)
            Exec("INSERT INTO FILEVERSION (FILEID, VERSION, FILESIZE, VERSIONNOTE, USERID, FILECREATEDATE, SAVEASEXTNAME, DOCUMENT) VALUES (@I, 1, 8, 'first cut', 'UR0001', CURRENT_TIMESTAMP, @N, @D)",
                 "I", strId & "V0001", "N", strDoc, "D", Text.Encoding.UTF8.GetBytes("spec one"))
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            frm.popVersionGrid.PerformClick()
            Assert.True(frm.PnlBottom.Visible)
            Dim ids As New List(Of String)
            For i As Integer = 0 To frm.gvVersion.RowCount - 1
                ids.Add(CStr(frm.gvVersion.GetRowCellValue(i, "FILEID")).Trim)
            Next
            Assert.Contains(strId & "V0001", ids)
            ' Headed in the resources' words, the id and token columns hidden.
            Assert.Equal({"Version", "Version Note", "Page Count", "User Name", "Created Date", "Size"}, frm.gvVersion.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).Select(Function(c) c.HeaderText.Trim).Where(Function(t) t <> "").ToArray)

            frm.gvVersion.FocusedRowHandle = ids.IndexOf(strId & "V0001")
            OnDialog("frmMakeCurrent") = Sub(f)
                                             Dim dlg As ZenriMex.frmMakeCurrent = CType(f, ZenriMex.frmMakeCurrent)
                                             dlg.tbxSavesearch.Text = "back to the first"
                                             dlg.btnOK.PerformClick()
                                         End Sub
            frm.popbtmMkCrnt.PerformClick()
            Assert.Equal("3|back to the first|spec one", Scalar("SELECT VERSIONS || '|' || VERSIONNOTE || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ChangeProfileFilesTheSelectedDocumentByTheNewProfile()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Dim strSrc As String = NewCabinet(Unique("Profiles"))
            Dim strBaseName As String = Unique("Filed by")
            Dim strBase As String = NewCabinet(strBaseName)
            Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRA" & k & "', 'Vendor', 'Text')")
            Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRB" & k & "', 'Supplier', 'Text')")
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFA" & k & "', 'Plain')")
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFB" & k & "', 'Filing')")
            Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES ('PFA" & k & "', 'PRA" & k & "', 1)")
            Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFB" & k & "', 'PRB" & k & "', 1, 1)")
            Exec("DELETE FROM PROFILEPROPMAPPING WHERE MAPPEDTO IN ('BASLOC', 'DYNLOC')")
            Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME) SELECT COALESCE(MAX(MAPID), 0) + 1, 'PFB" & k & "', 'BASLOC', '" & strBase & "', 'Filed' FROM PROFILEPROPMAPPING")
            Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME) SELECT MAX(MAPID) + 1, 'PFB" & k & "', 'DYNLOC', 'PRB" & k & "', '[Supplier]' FROM PROFILEPROPMAPPING")
            Dim strDoc As String = Unique("order") & ".txt"
            Dim strId As String = NewDocument(strSrc, strDoc, "order")
            Exec("UPDATE CONTAINER SET PROFID = 'PFA" & k & "' WHERE FILEID = @I", "I", strId)
            Exec("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES (@I, 'PRA" & k & "', 'Acme')", "I", strId)
            ShowFolder(frm, strSrc)
            SelectRows(frm, strDoc)
            OnDialog("frmChangeProfile") = Sub(f)
                                               Dim dlg As ZenriMex.frmChangeProfile = CType(f, ZenriMex.frmChangeProfile)
                                               dlg.gvMappingProfile.SetRowCellValue(0, "DestinationPropertyName", "PRB" & k)
                                               dlg.btnOK.PerformClick()
                                               If dlg.Visible Then dlg.Close()
                                           End Sub
            frm.popmnuChangeProfile.PerformClick()
            Assert.Equal("PFB" & k, Scalar("SELECT TRIM(PROFID) FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal(strBaseName & "\Acme\" & strDoc, Scalar("SELECT NAMEPATH(@I, 'X') FROM RDB$DATABASE", "I", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
