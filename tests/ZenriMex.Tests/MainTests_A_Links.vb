Imports Xunit

' frmMain's shortcuts and relations: Create Shortcut on the grid's document makes a
' shortcut in the folder picked in the vault; Set New Relation ties the document to the one picked,
' and the bottom panel's Relations tab lists it. Open on a shortcut whose name has no dot opens its document.
Public Class MainTests_A_Links

    <Fact>
    Public Sub CreateShortcutMakesALinkToTheDocumentInThePickedFolder()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Links"))
            Dim strOther As String = NewSubfolder(strCab, "Elsewhere")
            Dim strDoc As String = Unique("price list") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "prices")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            OnDialog("frmOpenvault") = Sub(f)
                                           Dim v As Object = f
                                           v.arrIDPath.Add("\" & strCab & "\" & strOther)
                                           v.arrNamePath.Add("Elsewhere")
                                           v.DialogResult = DialogResult.OK
                                       End Sub
            frm.popCreateLinkGrid.PerformClick()
            Assert.Equal(strDoc & ".lnk", Scalar("SELECT FILENAME FROM CONTAINER WHERE FOLDERID = @F AND LINKTO = @L AND FILEDELETEFLAG = 'N'", "F", strOther, "L", strId))
            ShowFolder(frm, strCab & "\" & strOther)
            Assert.Equal({strDoc & ".lnk"}, GridNames(frm).ToArray)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub SetNewRelationTiesTheDocumentsAndTheRelationsTabListsIt()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Relations"))
            Dim strDoc As String = Unique("contract") & ".txt", strAnnex As String = Unique("annex") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "contract")
            Dim strAnnexId As String = NewDocument(strCab, strAnnex, "annex")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            OnDialog("frmOpenvault") = Sub(f)
                                           Dim v As Object = f
                                           v.arrIDPath.Add("\" & strCab & "\" & strAnnexId)
                                           v.arrNamePath.Add(strAnnex)
                                           v.DialogResult = DialogResult.OK
                                       End Sub
            frm.popSetNewRelation.PerformClick()
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM FILERELATION WHERE FFID = @A AND RELATEDFFID = @B", "A", strId, "B", strAnnexId))
            Assert.True(frm.PnlBottom.Visible)
            Dim related As New List(Of String)
            For i As Integer = 0 To frm.gvRelation.RowCount - 1
                related.Add(IO.Path.GetFileName(CStr(frm.gvRelation.GetRowCellValue(i, "FFID"))).Trim)
            Next
            Assert.Equal({strAnnexId}, related.ToArray)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub OpenOnAShortcutWhoseNameHasNoDotOpensItsDocument()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Links"))
            Dim strDoc As String = Unique("memo") & ".txt", strLink As String = Unique("memo shortcut")
            Dim strId As String = NewDocument(strCab, strDoc, "memo text")
            ' the shortcut's row, as Create Shortcut writes it, under a name without an extension
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILECREATEDDATE, FILEMODIFIEDDATE, FILEACCESSEDDATE, FILESIZE, VERSIONS, LINKTO, DOCUMENTTYPE, SECURITYID, FILEDELETEFLAG) " &
                 "SELECT @I, @N, FOLDERID, 'UR0001', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, 1, @L, 0, SECURITYID, 'N' FROM FOLDERSTRUCTURE WHERE FOLDERID = @F",
                 "I", NewId("FL"), "N", strLink, "L", strId, "F", strCab)
            ShowFolder(frm, strCab)
            SelectRows(frm, strLink)
            frm.popViewGrid.PerformClick()
            Assert.Equal("memo text", IO.File.ReadAllText(ZenriMex.MainModule.strDownloadPath & "\" & strCab & "\" & strDoc))
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM AUDITEVENT WHERE FILEID = @I AND EVENTID = @E", "I", strId, "E", CInt(ZenriMex.MainModule.AuditEvent.Viewed)))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
