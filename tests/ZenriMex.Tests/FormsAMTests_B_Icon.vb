Imports System.IO
Imports Xunit

' FrmIcon (Add/Remove icons of the cabinet and folder dialogs): a picture picked in the file dialog becomes a
' 16x16 folder icon, stored and added to the main window's icons.
Public Class FormsAMTests_B_Icon
    <Fact>
    Public Sub APickedPictureIsAddedAsAFolderIcon()
        Start()
        MainWindow()
        ZenriMex.MainModule.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Unique("icon").Replace(" ", "_") & ".png")
        Using bmp As New Drawing.Bitmap(64, 32)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                g.Clear(Drawing.Color.Red)
            End Using
            bmp.Save(strFile, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim intBefore As Integer = CInt(Scalar("SELECT COALESCE(MAX(ICONID), 0) FROM ICONMASTER"))
        Try
            ' The file dialog (Mono's): the file's path typed as its name, then Open.
            OnDialog("DialogForm") = Sub(f)
                                         Inside(Of ComboBox)(f).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                                         Inside(Of Button)(f).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                     End Sub
            Using frm As New ZenriMex.FrmIcon(ZenriMex.MainModule.enumMode.Add)
                frm.Show()
                frm.cmdIconAdd.PerformClick()
            End Using
        Finally
            File.Delete(strFile)
        End Try
        Dim strId As String = Scalar("SELECT ICONID FROM ICONMASTER WHERE ICONID > @B", "B", intBefore)
        Assert.Equal("F", Scalar("SELECT ICONTYPE FROM ICONMASTER WHERE ICONID = @I", "I", CInt(strId)))
        Dim bytes() As Byte = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT ICON FROM ICONMASTER WHERE ICONID = @I", New ArrayList From {"I"}, New ArrayList From {CInt(strId)}, True), Byte())
        Using img As Drawing.Image = Drawing.Image.FromStream(New MemoryStream(bytes))
            Assert.Equal(New Drawing.Size(16, 16), img.Size)
        End Using
        Assert.Contains("AUM" & strId, ZenriMex.MainModule.IconArrayMain.Cast(Of String))
    End Sub
End Class
