Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit

' frmUploadSign (J-018-N39): a signature picture must be 250 x 100 and an initials picture 100 x 100;
' a picture of another size is refused, Save wants both.
Public Class FormsNZ_SG_UploadSign
    ''' <summary>A PNG of that size in a new temporary folder.</summary>
    Private Shared Function Picture(ByVal intWidth As Integer, ByVal intHeight As Integer) As String
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "sg" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Dim strFile As String = IO.Path.Combine(strDir, "sign.png")
        Using bmp As New Bitmap(intWidth, intHeight), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.DrawLine(Pens.Navy, 5, intHeight \ 2, intWidth - 5, intHeight \ 2)
            bmp.Save(strFile, Imaging.ImageFormat.Png)
        End Using
        Return strFile
    End Function

    ''' <summary>Clicks the upload button, the open-file dialog picking that file.</summary>
    Private Shared Sub Upload(ByVal btn As Control, ByVal strFile As String)
        OnDialog("DialogForm") = Sub(f) FormsNZAHelpers.PickFile(f, strFile)
        CType(btn, Button).PerformClick()
    End Sub

    <Fact>
    Public Sub PicturesOfTheRightSizeAreTakenAndSaveWantsBoth()
        Start()
        Using frm As New ZenriMex.frmUploadSign
            frm.Show()
            ' the dialog opens where the files are (the folder Mono's dialog remembers may be gone)
            frm.OpenFileDialog1.InitialDirectory = IO.Path.GetTempPath()
            Upload(frm.btnUploadSign, Picture(200, 100))
            Assert.Equal({DVCommon.ModMain.Message("A467")}, Messages.ToArray)
            Assert.Null(frm.picSign.Image)
            Dim strSign As String = Picture(250, 100)
            Upload(frm.btnUploadSign, strSign)
            Assert.Equal(strSign, frm.strfilesign)
            Assert.Equal(New Size(250, 100), frm.imgSign.Size)
            Assert.False(frm.btnUploadSign.Visible)
            frm.btnSave.PerformClick()
            Assert.Equal("Select image for initials.", Messages.Last)
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Upload(frm.btnUploadInitial, Picture(100, 100))
            Assert.Equal(New Size(100, 100), frm.imginitial.Size)
            frm.btnSave.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
    End Sub
End Class
