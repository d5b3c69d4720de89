Imports Xunit

' frmMain's check-out, check-in, undo check-out and request
' check-in on the grid's document, into the user's check-out folder as the seeded user
' settings name it; View of a document checked out opens the copy there.
Public Class MainTests_A_CheckInOut

    ''' <summary>The window on a new cabinet with one document, checked out from the grid's menu.</summary>
    Private Shared Function Prepare(ByRef strDoc As String, ByRef strId As String) As ZenriMex.frmMain
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim strCab As String = Unique("Out")
        strDoc = Unique("plan") & ".txt"
        strId = NewDocument(NewCabinet(strCab), strDoc, "first plan")
        ShowFolder(frm, CStr(Scalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID = @I", "I", strId)).Trim)
        SelectRows(frm, strDoc)
        ' The check-out dialog, where the user's settings show it: OK with its options as they are.
        OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
        frm.popCheckOutGrid.PerformClick()
        Return frm
    End Function

    ''' <summary>The document's copy in the user's check-out folder (the setting, as the check-out left it).</summary>
    Private Shared Function LocalCopy(ByVal strDoc As String) As String
        Dim strFolder As String = CStr(DVCommon.ModMain.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH))
        Return IO.Directory.GetFiles(strFolder, strDoc, IO.SearchOption.AllDirectories).FirstOrDefault
    End Function

    <Fact>
    Public Sub CheckOutPutsTheDocumentInTheCheckOutFolderAndMarksItOut()
        Dim strDoc As String = Nothing, strId As String = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId)
        Try
            Assert.Equal("1|UR0001", Scalar("SELECT CHECKOUTFLG || '|' || CHECKOUTBY FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), LocalCopy(strDoc))
            Assert.Equal("first plan", IO.File.ReadAllText(LocalCopy(strDoc)))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub CheckInStoresTheEditedCopyAsANewVersion()
        Dim strDoc As String = Nothing, strId As String = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId)
        Try
            IO.File.WriteAllText(LocalCopy(strDoc), "second plan")
            SelectRows(frm, strDoc)
            OnDialog("frmCheckin_new") = Sub(f)
                                             Dim dlg As ZenriMex.frmCheckin_new = CType(f, ZenriMex.frmCheckin_new)
                                             dlg.chkNewVersion.Checked = True
                                             dlg.tbxVersion.Text = "reworked"
                                             dlg.btnOk.PerformClick()
                                         End Sub
            frm.popCheckInGrid.PerformClick()
            Assert.Equal("0|2|reworked|second plan", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS || '|' || VERSIONNOTE || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("first plan", Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM FILEVERSION WHERE FILEID = @I", "I", strId & "V0001"))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub CheckInOfImportedDocumentsKeepsTheNoteOfEach()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Contracts"))
            Dim strSub As String = NewSubfolder(strCab, "2026")
            Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsA", Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            Dim files As New ArrayList
            Dim strNames As String() = {Unique("lease") & ".txt", Unique("offer") & ".txt"}
            For Each strName As String In strNames
                files.Add(IO.Path.Combine(strDir, strName))
                IO.File.WriteAllText(IO.Path.Combine(strDir, strName), "draft")
            Next
            ShowFolder(frm, strCab & "\" & strSub)
            OnDialog("frmAddFileFolder") = Sub(f)
                                               Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                               dlg.AddFileFolder(files)
                                               dlg.arrImpFilesFolders.AddRange(files)
                                               dlg.cmdImport.PerformClick()
                                           End Sub
            frm.tbtnImport.PerformClick()
            SelectRows(frm, strNames)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.popCheckOutGrid.PerformClick()
            For Each strName As String In strNames
                IO.File.WriteAllText(LocalCopy(strName), "signed")
            Next
            SelectRows(frm, strNames)
            OnDialog("frmCheckin_new") = Sub(f)
                                             Dim dlg As ZenriMex.frmCheckin_new = CType(f, ZenriMex.frmCheckin_new)
                                             dlg.txtNotes.Text = "signed by both parties"
                                             dlg.btnOk.PerformClick()
                                         End Sub
            frm.popCheckInGrid.PerformClick()
            For Each strName As String In strNames
                Assert.Equal("0|signed by both parties|signed", Scalar("SELECT CHECKOUTFLG || '|' || NOTES || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", strSub, "N", strName))
            Next
        Finally
            CloseMain(frm)
        End Try
    End Sub

    ' Documents without a version note (NULL, as a document made without one has), checked in
    ' together without a new version: each is checked in.
    <Fact>
    Public Sub CheckInOfDocumentsWithoutAVersionNoteChecksInEach()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Out"))
            Dim strNames As String() = {Unique("plan") & ".txt", Unique("memo") & ".txt"}
            For Each strName As String In strNames
                Exec("UPDATE CONTAINER SET VERSIONNOTE = NULL WHERE FILEID = @I", "I", NewDocument(strCab, strName, "draft"))
            Next
            ShowFolder(frm, strCab)
            SelectRows(frm, strNames)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.popCheckOutGrid.PerformClick()
            SelectRows(frm, strNames)
            OnDialog("frmCheckin_new") = Sub(f) CType(f, ZenriMex.frmCheckin_new).btnOk.PerformClick()
            frm.popCheckInGrid.PerformClick()
            For Each strName As String In strNames
                Assert.Equal("0|" & strName, Scalar("SELECT CHECKOUTFLG || '|' || FILENAME FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", strCab, "N", strName))
            Next
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ViewOfTheDocumentCheckedOutOpensTheCheckOutsCopy()
        Dim strDoc As String = Nothing, strId As String = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId)
        Try
            SelectRows(frm, strDoc)
            frm.popViewGrid.PerformClick()
            ' the copy in the check-out folder is found, opened and kept as the document's
            Assert.DoesNotContain(ZenriMex.MainModule.Message("A43"), Messages)
            Assert.Equal(strId, DVCommon.ModMain.FindXMlText(ZenriMex.MainModule.CheckedOutFilePath(strId)))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub UndoCheckOutKeepsTheVaultsContentAndEndsTheCheckOut()
        Dim strDoc As String = Nothing, strId As String = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId)
        Try
            IO.File.WriteAllText(LocalCopy(strDoc), "changes thrown away")
            SelectRows(frm, strDoc)
            Answers.Enqueue(DialogResult.Yes)
            frm.popUndoCheckOutGrid.PerformClick()
            Assert.Equal("0|1|first plan", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM FILEVERSION WHERE FILEID STARTING WITH @I", "I", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    ''' <summary>
    ''' The auto-save of the edited copy: the saved copy, reported as the file monitor
    ''' reports it (its path as the client wrote it down at the check-out, no process id), is handed
    ''' to the client's handler as its listener does (clsHandleFileEvent): the copy is found in the
    ''' check-out's record and its document is taken out again (CHECKOUT_FILEFOLDER), then
    ''' AddProcessList stops at Mono's WindowsIdentity.GetCurrent().User, so the record the upload
    ''' (AUTOSAVEDOCUMENT) needs is never kept. The monitor's pipe is left out: under Mono it is a
    ''' socket in the machine's temp folder, served by whichever monitor started last (another
    ''' client's too), and its WaitForPipeDrain throws, so the check-out folder may never reach ours.
    ''' </summary>
    <Fact>
    Public Sub AutoSaveTakesTheSavedCopyAsFarAsMonoGoes()
        Dim strDoc As String = Nothing, strId As String = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId)
        Dim strLog As String = DVCommon.ModMain.LogFilePath(DVCommon.ModMain.LogLocation.Client)
        Dim intLog As Integer = IO.File.ReadAllText(strLog).Length
        Dim strAccessed As String = Scalar("SELECT FILEACCESSEDDATE FROM CONTAINER WHERE FILEID = @I", "I", strId)
        Try
            IO.File.WriteAllText(LocalCopy(strDoc), "second plan")
            Call New ZenriMex.clsHandleFileEvent().HandleFileEvent(ZenriMex.MainModule.CheckedOutFilePath(strId), 0)
            Assert.Matches("NotImplementedException[^\n]*\n(\s*at System.Security.Principal.WindowsIdentity.get_User [^\n]*\n)?\s*at ZenriMex.clsHandleFileEvent.AddProcessList", IO.File.ReadAllText(strLog).Substring(intLog))
            Assert.NotEqual(strAccessed, Scalar("SELECT FILEACCESSEDDATE FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("1|1|first plan", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    ''' <summary>AUTOSAVEDOCUMENT as the auto-save's upload calls it: the saved copy is the new version, the old one kept, the document still out.</summary>
    <Fact>
    Public Sub AutoSaveDocumentMakesTheSavedCopyTheNewVersion()
        Dim strDoc As String = Nothing, strId As String = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId)
        Try
            IO.File.WriteAllText(LocalCopy(strDoc), "second plan")
            Dim data() As Byte = IO.File.ReadAllBytes(LocalCopy(strDoc))
            ZenriMex.MainModule.objDB.storeProcedureNonQuery("AUTOSAVEDOCUMENT", New ArrayList From {"FID", "DOCUMENT", "HASCODEB"}, New ArrayList From {strId, data, DVCommon.ModMain.GetHash(data)})
            Assert.Equal("1|2|11|second plan", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS || '|' || FILESIZE || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("first plan", Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM FILEVERSION WHERE FILEID = @I", "I", strId & "V0001"))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RequestCheckInAsksTheUserWhoHasTheDocumentOutAsATask()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Request"))
            Dim strDoc As String = Unique("budget") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "budget")
            Dim strOther As String = NewUser("Other Holder")
            Exec("UPDATE CONTAINER SET CHECKOUTFLG = 1, CHECKOUTBY = @U WHERE FILEID = @I", "U", strOther, "I", strId)
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            OnDialog("frmRequestCheckIn") = Sub(f)
                                                Dim dlg As ZenriMex.frmRequestCheckIn = CType(f, ZenriMex.frmRequestCheckIn)
                                                dlg.txtTaskTitle.Text = "please check the budget in"
                                                dlg.cmdRequestCheckIn.PerformClick()
                                                If dlg.Visible Then dlg.Close()
                                            End Sub
            frm.popRequestCheckIn.PerformClick()
            Dim strTask As String = Scalar("SELECT TASKID FROM TASKROUTING WHERE USERID = @U AND OWNERID = 'UR0001' AND TASKTITLE = 'please check the budget in'", "U", strOther)
            Assert.NotEqual("", strTask)
            Assert.Equal(strId, Scalar("SELECT FILEID FROM TASKDOCUMENTS WHERE TASKID = @T", "T", strTask))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
