Imports Xunit

' frmFlag: flags are added with a free icon, a name or icon in use is refused, and a flag is renamed;
' opened from the Admin menu, its Add New and, after it, its Save are shown in the window.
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

    ''' <summary>Whether the control is drawn inside the window's client area (not cut off by its height).</summary>
    Private Shared Function ShownIn(ByVal frm As Form, ByVal ctl As Control) As Boolean
        Return ctl.Visible AndAlso frm.ClientRectangle.Contains(frm.RectangleToClient(ctl.RectangleToScreen(ctl.ClientRectangle)))
    End Function

    ' Admin > Customize Flag as the client opens it: the window shows its grid with Add New, and Add New
    ' shows the details and Save, which stores the flag.
    <Fact>
    Public Sub CustomizeFlagFromTheAdminMenuShowsAddNewAndSavesAFlag()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strName As String = Unique("Urgent")
            Dim blnAddNew As Boolean, blnSave As Boolean
            OnDialog("frmFlag") = Sub(f) f.BeginInvoke(Sub()
                                                           Dim dlg As ZenriMex.frmFlag = CType(f, ZenriMex.frmFlag)
                                                           Try
                                                               blnAddNew = ShownIn(dlg, dlg.cmdAddNew)
                                                               If Not blnAddNew Then Exit Sub
                                                               dlg.cmdAddNew.PerformClick()
                                                               blnSave = ShownIn(dlg, dlg.cmdSave) AndAlso ShownIn(dlg, dlg.txtFlgName)
                                                               If Not blnSave Then Exit Sub
                                                               dlg.txtFlgName.Text = strName
                                                               dlg.cmbIcon.SelectedIndex = 0
                                                               dlg.cmdSave.PerformClick()
                                                           Finally
                                                               dlg.Close()
                                                           End Try
                                                       End Sub)
            frm.popCustomizeFlag.PerformClick()
            Assert.True(blnAddNew, "Add New is cut off")
            Assert.True(blnSave, "Save is cut off")
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM FLAGMASTER WHERE FLGNAME = @N", "N", strName))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
