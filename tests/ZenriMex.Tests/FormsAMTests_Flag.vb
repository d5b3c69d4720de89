Imports Xunit

' frmFlag: flags are added with a free icon, a name or icon in use is refused, and a flag is renamed.
Public Class FormsAMTests_Flag
    <Fact>
    Public Sub AFlagIsAddedRefusedAgainAndRenamed()
        Start()
        MainWindow()
        Dim flags As DevExpress.Utils.ImageCollection = ZenriMex.MainModule.objMain.ImgFlag
        Dim n As Integer = CInt(Scalar("SELECT COUNT(*) FROM FLAGMASTER")) + 2
        While flags.Images.Count < n
            flags.Images.Add(New Drawing.Bitmap(16, 16))
        End While
        Dim strName As String = Unique("Urgent")
        Using frm As New ZenriMex.frmFlag
            frm.Show()
            frm.cmdAddNew.PerformClick()
            frm.txtFlgName.Text = strName
            frm.cmbIcon.SelectedIndex = 0
            frm.cmdSave.PerformClick()
            Dim strId As String = Scalar("SELECT FLAGID FROM FLAGMASTER WHERE FLGNAME = @N", "N", strName)
            Assert.NotEqual("", strId)
            frm.cmdAddNew.PerformClick()
            frm.txtFlgName.Text = strName
            frm.cmbIcon.SelectedIndex = 0
            frm.cmdSave.PerformClick()
            Assert.Equal({DVCommon.ModMain.Message("A194")}, Messages.ToArray)
            frm.cmdCancel.PerformClick()
            For i As Integer = 0 To frm.gvFlg.RowCount - 1
                If frm.gvFlg.GetRowCellValue(i, "FLGNAME").ToString = strName Then frm.gvFlg.FocusedRowHandle = i
            Next
            frm.cmdUpdate.PerformClick()
            frm.txtFlgName.Text = strName & " now"
            frm.cmdSave.PerformClick()
            Assert.Equal(strName & " now", Scalar("SELECT FLGNAME FROM FLAGMASTER WHERE FLAGID = @I", "I", CInt(strId)))
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM FLAGMASTER WHERE FLGNAME STARTING WITH @N", "N", strName))
        End Using
    End Sub
End Class
