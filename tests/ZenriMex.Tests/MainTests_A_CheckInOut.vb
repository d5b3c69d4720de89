Imports Xunit

' frmMain's check-out (J-018m-22), check-in (J-018m-23), undo check-out (J-018m-24) and request
' check-in (J-018m-25) on the grid's document, into the user's check-out folder (a temporary folder
' for the test; the setting is put back after it).
Public Class MainTests_A_CheckInOut
    Private Shared ReadOnly Setting As Object = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH

    ''' <summary>The window on a new cabinet with one document, its check-out folder a new temporary folder.</summary>
    Private Shared Function Prepare(ByRef strDoc As String, ByRef strId As String, ByRef strFolder As String, ByRef oldSetting As Object) As ZenriMex.frmMain
        Dim frm As ZenriMex.frmMain = OpenMain()
        oldSetting = DVCommon.ModMain.objUserDefaults.GetTagCodeValue(Setting)
        strFolder = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsA", Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        DVCommon.ModMain.objUserDefaults.SetTagCodeValue(Setting, strFolder)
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

    Private Shared Sub Finish(ByVal frm As ZenriMex.frmMain, ByVal oldSetting As Object)
        DVCommon.ModMain.objUserDefaults.SetTagCodeValue(Setting, oldSetting)
        CloseMain(frm)
    End Sub

    Private Shared Function LocalCopy(ByVal strFolder As String, ByVal strDoc As String) As String
        Return IO.Directory.GetFiles(strFolder, strDoc, IO.SearchOption.AllDirectories).FirstOrDefault
    End Function

    <Fact>
    Public Sub CheckOutPutsTheDocumentInTheCheckOutFolderAndMarksItOut()
        Dim strDoc As String = Nothing, strId As String = Nothing, strFolder As String = Nothing, oldSetting As Object = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId, strFolder, oldSetting)
        Try
            Assert.Equal("1|UR0001", Scalar("SELECT CHECKOUTFLG || '|' || CHECKOUTBY FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.NotNull(LocalCopy(strFolder, strDoc))
            Assert.Equal("first plan", IO.File.ReadAllText(LocalCopy(strFolder, strDoc)))
        Finally
            Finish(frm, oldSetting)
        End Try
    End Sub

    <Fact>
    Public Sub CheckInStoresTheEditedCopyAsANewVersion()
        Dim strDoc As String = Nothing, strId As String = Nothing, strFolder As String = Nothing, oldSetting As Object = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId, strFolder, oldSetting)
        Try
            IO.File.WriteAllText(LocalCopy(strFolder, strDoc), "second plan")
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
            Finish(frm, oldSetting)
        End Try
    End Sub

    <Fact>
    Public Sub CheckInOfImportedDocumentsKeepsTheNoteOfEach()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim oldSetting As Object = DVCommon.ModMain.objUserDefaults.GetTagCodeValue(Setting)
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsA", Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        DVCommon.ModMain.objUserDefaults.SetTagCodeValue(Setting, strFolder)
        Try
            Dim strCab As String = NewCabinet(Unique("Contracts"))
            Dim strSub As String = NewSubfolder(strCab, "2026")
            Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsA", Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            Dim files As New ArrayList
            For Each strName As String In {"lease.txt", "offer.txt"}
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
            SelectRows(frm, "lease.txt", "offer.txt")
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.popCheckOutGrid.PerformClick()
            For Each strName As String In {"lease.txt", "offer.txt"}
                IO.File.WriteAllText(LocalCopy(strFolder, strName), "signed")
            Next
            SelectRows(frm, "lease.txt", "offer.txt")
            OnDialog("frmCheckin_new") = Sub(f)
                                             Dim dlg As ZenriMex.frmCheckin_new = CType(f, ZenriMex.frmCheckin_new)
                                             dlg.txtNotes.Text = "signed by both parties"
                                             dlg.btnOk.PerformClick()
                                         End Sub
            frm.popCheckInGrid.PerformClick()
            For Each strName As String In {"lease.txt", "offer.txt"}
                Assert.Equal("0|signed by both parties|signed", Scalar("SELECT CHECKOUTFLG || '|' || NOTES || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", strSub, "N", strName))
            Next
        Finally
            Finish(frm, oldSetting)
        End Try
    End Sub

    <Fact>
    Public Sub UndoCheckOutKeepsTheVaultsContentAndEndsTheCheckOut()
        Dim strDoc As String = Nothing, strId As String = Nothing, strFolder As String = Nothing, oldSetting As Object = Nothing
        Dim frm As ZenriMex.frmMain = Prepare(strDoc, strId, strFolder, oldSetting)
        Try
            IO.File.WriteAllText(LocalCopy(strFolder, strDoc), "changes thrown away")
            SelectRows(frm, strDoc)
            Answers.Enqueue(DialogResult.Yes)
            frm.popUndoCheckOutGrid.PerformClick()
            Assert.Equal("0|1|first plan", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM FILEVERSION WHERE FILEID STARTING WITH @I", "I", strId))
        Finally
            Finish(frm, oldSetting)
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
