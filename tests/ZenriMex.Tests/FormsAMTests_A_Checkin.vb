Imports System.IO
Imports Xunit

' frmCheckin_new as the image and PDF editors open it for a document checked out to the user's
' check-out folder (its id, OpenMode.Addins): OK with "notify users" ticked and nobody listed is
' refused (A419) and the dialog stays open; OK as a new version with a note stores the local copy
' as version 2 with the note, keeps the old content as version 1 (FILEVERSION), ends the check-out
' and deletes the local copy.
Public Class FormsAMTests_A_Checkin
    <Fact>
    Public Sub ANewVersionIsCheckedInButNotWithAnEmptyNotifyList()
        Start()
        Dim objMainSaved As ZenriMex.frmMain = ZenriMex.MainModule.objMain
        ' (the editors' check-in reads the main window's focused tree node; a window never loaded has none)
        ZenriMex.MainModule.objMain = Nothing
        Try
            Dim strCabName As String = Unique("Terms")
            Dim strCab As String = NewCabinet(strCabName)
            Dim strId As String = "FL" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, VERSIONS, VERSIONNOTE, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG, SECURITYID) " &
                 "SELECT @I, 'terms.txt', FOLDERID, 8, 'UR0001', 1, 'first', @D, 0, 'N', 0, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @F",
                 "I", strId, "D", Text.Encoding.ASCII.GetBytes("terms v1"), "F", strCab)
            Dim dt As New DataTable
            For Each c As String In {"ID", "NAME", "SEID", "OWNERID"} : dt.Columns.Add(c) : Next
            Dim co As New ZenriMex.CLSCHECKINCHECKOUT(False)
            co.SETCHECKOUTPARAMETER(False, False, False)
            Assert.True(co.CHECKOUT(dt.Rows.Add(strId, "terms.txt")))
            Dim strLocal As String = CStr(ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)) & strCabName & "\terms.txt"
            File.WriteAllText(strLocal, "terms v2")

            Dim blnRefused As Boolean
            ' (run after the timer's tick, so that the refusal's message box is answered)
            OnDialog("frmCheckin_new") = Sub(f) f.BeginInvoke(Sub()
                                                                  Dim frm As ZenriMex.frmCheckin_new = CType(f, ZenriMex.frmCheckin_new)
                                                                  frm.chkNewVersion.Checked = True
                                                                  frm.tbxVersion.Text = "prices updated"
                                                                  frm.chkDelete.Checked = True
                                                                  frm.chkCheckout.Checked = False
                                                                  frm.chkNotifyUser.Checked = True
                                                                  frm.btnOk.PerformClick()
                                                                  blnRefused = frm.Visible AndAlso frm.DialogResult = DialogResult.None
                                                                  frm.chkNotifyUser.Checked = False
                                                                  frm.btnOk.PerformClick()
                                                              End Sub)
            Using frm As New ZenriMex.frmCheckin_new(strId, ZenriMex.frmCheckin_new.OpenMode.Addins, "", "")
                Assert.Equal(DialogResult.OK, frm.ShowDialog())
            End Using
            Assert.True(blnRefused)
            Assert.Equal({ZenriMex.MainModule.Message("A419")}, Messages)
            Assert.Equal("2|prices updated|0|terms v2", Scalar("SELECT VERSIONS || '|' || VERSIONNOTE || '|' || CHECKOUTFLG || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("first|terms v1", Scalar("SELECT VERSIONNOTE || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM FILEVERSION WHERE FILEID = @I", "I", strId & "V0001"))
            Assert.False(File.Exists(strLocal))
        Finally
            ZenriMex.MainModule.objMain = objMainSaved
        End Try
    End Sub

    <Fact>
    Public Sub AFailedCheckInIsNotReportedAsDone()
        Start()
        Dim objMainSaved As ZenriMex.frmMain = ZenriMex.MainModule.objMain
        ZenriMex.MainModule.objMain = Nothing
        Try
            Dim strCabName As String = Unique("Terms")
            Dim strCab As String = NewCabinet(strCabName)
            Dim strId As String = "FL" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, VERSIONS, VERSIONNOTE, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG, SECURITYID) " &
                 "SELECT @I, 'terms.txt', FOLDERID, 8, 'UR0001', 1, 'first', @D, 0, 'N', 0, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @F",
                 "I", strId, "D", Text.Encoding.ASCII.GetBytes("terms v1"), "F", strCab)
            Dim dt As New DataTable
            For Each c As String In {"ID", "NAME", "SEID", "OWNERID"} : dt.Columns.Add(c) : Next
            Dim co As New ZenriMex.CLSCHECKINCHECKOUT(False)
            co.SETCHECKOUTPARAMETER(False, False, False)
            Assert.True(co.CHECKOUT(dt.Rows.Add(strId, "terms.txt")))
            ' (the local copy is gone, so the check-in fails)
            File.Delete(CStr(ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)) & strCabName & "\terms.txt")

            OnDialog("frmCheckin_new") = Sub(f) f.BeginInvoke(Sub() CType(f, ZenriMex.frmCheckin_new).btnOk.PerformClick())
            Using frm As New ZenriMex.frmCheckin_new(strId, ZenriMex.frmCheckin_new.OpenMode.Addins, "", "")
                Assert.Equal(DialogResult.Cancel, frm.ShowDialog())
            End Using
            Assert.Equal({ZenriMex.MainModule.Message("A164")}, Messages)
        Finally
            ZenriMex.MainModule.objMain = objMainSaved
        End Try
    End Sub
End Class
