Imports Xunit

' frmMain's Edit commands on the grid: cut and paste a document into another folder
' (one checked out there skipped under "Yes to All"), copy and paste one, delete one to the recycle bin
' and restore it, rename one (an empty name refused).
Public Class MainTests_A_FileOps

    <Fact>
    Public Sub CutAndPasteMovesADocumentIntoAnotherFolder()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Moves"))
            Dim strTarget As String = NewSubfolder(strCab, "Target")
            Dim strDoc As String = Unique("memo") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "memo text")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            frm.popCutGrid.PerformClick()
            SelectRows(frm, "Target")
            frm.popPasteGrid.PerformClick()
            Assert.Equal(strTarget, Scalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.DoesNotContain(strDoc, GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub CutAndPasteWithYesToAllSkipsTheDocumentCheckedOutThere()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Keeps"))
            Dim strTarget As String = NewSubfolder(strCab, "Target")
            Dim strLetter As String = Unique("a letter") & ".txt"
            Dim strContract As String = Unique("b contract") & ".txt"
            Dim strOldLetter As String = NewDocument(strTarget, strLetter, "old letter")
            Dim strOut As String = NewDocument(strTarget, strContract, "signed contract")
            NewDocument(strCab, strLetter, "new letter")
            NewDocument(strCab, strContract, "unsigned contract")
            ' The contract in Target checked out from the grid's menu.
            ShowFolder(frm, strCab & "\" & strTarget)
            SelectRows(frm, strContract)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.popCheckOutGrid.PerformClick()
            ' Both cut and pasted into Target: "Yes to All" on the letter's overwrite question.
            ShowFolder(frm, strCab)
            SelectRows(frm, strLetter, strContract)
            frm.popCutGrid.PerformClick()
            SelectRows(frm, "Target")
            OnDialog("frmOverwrite") = Sub(f) CType(f, ZenriMex.frmOverwrite).cmdYesAll.PerformClick()
            Dim notDone As New List(Of String)
            OnDialog("frmErrorFileList") = Sub(f)
                                               Dim dlg As ZenriMex.frmErrorFileList = CType(f, ZenriMex.frmErrorFileList)
                                               For Each r As DataRow In CType(dlg.gdList.DataSource, DataTable).Rows
                                                   notDone.Add(CStr(r(0)))
                                               Next
                                               dlg.cmdClose.PerformClick()
                                           End Sub
            frm.popPasteGrid.PerformClick()
            Assert.Equal("2|new letter", Scalar("SELECT VERSIONS || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strOldLetter))
            ' The checked-out contract is skipped, not overwritten, and the report names it.
            Assert.Equal("1|1|N|signed contract", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS || '|' || FILEDELETEFLAG || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strOut))
            Assert.Equal({strContract}, notDone.ToArray)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub CopyAndPasteMakesASecondDocumentWithTheContent()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Copies"))
            Dim strTarget As String = NewSubfolder(strCab, "Target")
            Dim strDoc As String = Unique("offer") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "offer text")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            frm.popCopyGrid.PerformClick()
            ShowFolder(frm, strCab & "\" & strTarget)
            frm.popPasteGridBlank.PerformClick()
            Assert.Equal(strCab, Scalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("offer text", Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N AND FILEDELETEFLAG = 'N'", "F", strTarget, "N", strDoc))
            Assert.Contains(strDoc, GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteSendsADocumentToTheRecycleBinAndRestoreBringsItBack()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Bin"))
            Dim strDoc As String = Unique("old") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "old text")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            OnDialog("frmYesNo") = Sub(f) CType(f, ZenriMex.frmYesNo).btnYes.PerformClick()
            frm.popDeleteGrid.PerformClick()
            Assert.Equal("Y", Scalar("SELECT FILEDELETEFLAG FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.DoesNotContain(strDoc, GridNames(frm))

            OnDialog("XtraForm") = Sub(f)
                                       Dim grid = f.Controls.OfType(Of DevExpress.XtraGrid.GridControl).First
                                       Dim view = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                                       view.ClearSelection()
                                       view.SelectRow(view.LocateByValue("ID", strId))
                                       f.Controls.OfType(Of DevExpress.XtraEditors.SimpleButton).First.PerformClick()
                                       f.Close()
                                   End Sub
            frm.tbtnRecycleBin.PerformClick()
            Assert.Equal("N", Scalar("SELECT FILEDELETEFLAG FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Contains(strDoc, GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RenameTakesANewNameAndRefusesAnEmptyOne()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Names"))
            Dim strDoc As String = Unique("draft") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "draft text")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            frm.popRenameGrid.PerformClick()
            frm.gvActiveView.SetFocusedRowCellValue("NAME", "")
            Assert.Equal({DVCommon.ModMain.Message("A21")}, Messages.ToArray)
            Assert.Equal(strDoc, Scalar("SELECT FILENAME FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal(strDoc, CStr(frm.gvActiveView.GetFocusedRowCellValue("NAME")))

            frm.popRenameGrid.PerformClick()
            frm.gvActiveView.SetFocusedRowCellValue("NAME", "final")
            Assert.Equal("final.txt", Scalar("SELECT FILENAME FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("final.txt", CStr(frm.gvActiveView.GetFocusedRowCellValue("NAME")))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
