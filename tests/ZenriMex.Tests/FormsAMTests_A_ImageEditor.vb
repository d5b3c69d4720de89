Imports System.IO
Imports Xunit

' frmImageEditor as the main window's Image Based Editing opens it (the checked-out copy of a
' picture and the document's id path): a page rotated left and checked in (the editor's check-in
' window, OK as a new version) is the document's new content, turned.
Public Class FormsAMTests_A_ImageEditor
    <Fact>
    Public Sub ARotatedPageIsCheckedIn()
        Start()
        Dim objMainSaved As ZenriMex.frmMain = ZenriMex.MainModule.objMain
        ' (the check-in reads the main window's focused tree node; a window never loaded has none)
        ZenriMex.MainModule.objMain = Nothing
        Try
            Dim strCabName As String = Unique("Scans")
            Dim strCab As String = NewCabinet(strCabName)
            Dim strId As String = "FL" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
            Dim png() As Byte
            Using bmp As New Drawing.Bitmap(40, 20), ms As New MemoryStream
                bmp.Save(ms, Drawing.Imaging.ImageFormat.Png)
                png = ms.ToArray
            End Using
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG, SECURITYID) " &
                 "SELECT @I, 'page.png', FOLDERID, @S, 'UR0001', 1, @D, 0, 'N', 0, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @F",
                 "I", strId, "S", png.Length, "D", png, "F", strCab)
            Dim dt As New DataTable
            For Each c As String In {"ID", "NAME", "SEID", "OWNERID"} : dt.Columns.Add(c) : Next
            Dim co As New ZenriMex.CLSCHECKINCHECKOUT(False)
            co.SETCHECKOUTPARAMETER(False, False, False)
            Assert.True(co.CHECKOUT(dt.Rows.Add(strId, "page.png")))
            Dim strLocal As String = CStr(ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)) & strCabName & "\page.png"
            Assert.True(File.Exists(strLocal))

            OnDialog("frmCheckin_new") = Sub(f)
                                             Dim frmCheckin As ZenriMex.frmCheckin_new = CType(f, ZenriMex.frmCheckin_new)
                                             frmCheckin.chkNewVersion.Checked = True
                                             frmCheckin.btnOk.PerformClick()
                                         End Sub
            Using frm As New ZenriMex.frmImageEditor(strLocal, "\" & strCab & "\" & strId)
                frm.Show()
                frm.btnRotateleft.PerformClick()
                frm.btnCheckIn.PerformClick()
                Assert.False(frm.Visible)
            End Using
            Assert.Equal("2|0", Scalar("SELECT VERSIONS || '|' || CHECKOUTFLG FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Dim doc() As Byte = ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = @I", New ArrayList From {"I"}, New ArrayList From {strId}, True)
            Using ms As New MemoryStream(doc), img As Drawing.Image = Drawing.Image.FromStream(ms)
                Assert.Equal(New Drawing.Size(20, 40), img.Size)
            End Using
        Finally
            ZenriMex.MainModule.objMain = objMainSaved
        End Try
    End Sub
End Class
