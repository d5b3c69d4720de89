Imports System.Windows.Forms
Imports Xunit

' frmNotifyco: File > Exit while documents are checked out to the user asks first; No keeps the client
' open, Yes with "do not remind me" closes it, and the next exit asks no more.
Public Class FormsNZ_A_Notifyco
    <Fact>
    Public Sub ExitWithCheckedOutDocumentsAsksUnlessTheUserSaidNotTo()
        Dim setting = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.UPNotifyCheckedOut
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strDoc As String = Unique("memo") & ".txt"
            Dim strId As String = NewDocument(NewCabinet(Unique("Out")), strDoc, "memo")
            ShowFolder(frm, CStr(Scalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID = @I", "I", strId)).Trim)
            SelectRows(frm, strDoc)
            OnDialog("frmCheckOut") = Sub(f) CType(f, ZenriMex.frmCheckOut).cmdOK.PerformClick()
            frm.popCheckOutGrid.PerformClick()
            Dim strAsked As String = Nothing
            OnDialog("frmNotifyco") = Sub(f)
                                          strAsked = CType(f, ZenriMex.frmNotifyco).LabelControl1.Text
                                          CType(f, ZenriMex.frmNotifyco).btnNo.PerformClick()
                                      End Sub
            frm.mnuExit.PerformClick()
            Assert.Equal("Documents are still checked out to you. Leave anyway?", strAsked)
            Assert.False(frm.IsDisposed)
            OnDialog("frmNotifyco") = Sub(f)
                                          CType(f, ZenriMex.frmNotifyco).chkNotifyco.Checked = True
                                          CType(f, ZenriMex.frmNotifyco).btnYes.PerformClick()
                                      End Sub
            frm.mnuExit.PerformClick()
            Assert.True(frm.IsDisposed)
            ' "do not remind me" kept: the next exit closes at once
            frm = OpenMain()
            Dim blnAskedAgain As Boolean
            OnDialog("frmNotifyco") = Sub(f)
                                          blnAskedAgain = True
                                          CType(f, ZenriMex.frmNotifyco).btnYes.PerformClick()
                                      End Sub
            frm.mnuExit.PerformClick()
            Assert.False(blnAskedAgain)
            Assert.True(frm.IsDisposed)
        Finally
            ZenriMex.MainModule.objUserDefaults.SetTagCodeValue(setting, True)
            CloseMain(frm)
        End Try
    End Sub
End Class
