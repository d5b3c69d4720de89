Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit

' frmUploadSign from the signing window's Manage Sign: a signature picture must be 250 x 100
' and an initials picture 100 x 100 (another size is refused); the two are kept as the user's signature
' and initials, and the next signing window still places the signer's name.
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

    ''' <summary>The main window's Sign on the document, the signing window's part done by act.</summary>
    Private Shared Sub Sign(ByVal w As MainBWindow, ByVal strId As String, ByVal act As Action(Of ZenriMex.frmSignDocument))
        w.SelectDocument(strId)
        OnDialog("frmSignDocument") = Later(Sub(f)
                                                act(CType(f, ZenriMex.frmSignDocument))
                                                CType(f, ZenriMex.frmSignDocument).btnCancel_UndoCheckout.PerformClick()
                                            End Sub)
        w.Frm.tbtnesign.PerformClick()
    End Sub

    <Fact>
    Public Sub UploadedPicturesOfTheRightSizeAreKeptAndTheSignerIsStillNamed()
        Using w As New MainBWindow("Sign")
            FormsNZ_SG_SignDocument.OwnCertificate()
            Exec("DELETE FROM SIGNATURE WHERE USERID = 'UR0001'")
            Dim strId As String = w.AddDocument(Unique("Deed").Replace(" ", "_") & ".pdf", IO.File.ReadAllBytes(NewPdf("deed")))
            w.ShowCabinet(1)
            OnDialog("frmUploadSign") = Later(Sub(f)
                                                  Dim dlg As ZenriMex.frmUploadSign = CType(f, ZenriMex.frmUploadSign)
                                                  ' the dialog opens where the files are (the folder Mono's dialog remembers may be gone)
                                                  dlg.OpenFileDialog1.InitialDirectory = IO.Path.GetTempPath()
                                                  Upload(dlg.btnUploadSign, Picture(200, 100))
                                                  Upload(dlg.btnUploadSign, Picture(250, 100))
                                                  Upload(dlg.btnUploadInitial, Picture(100, 100))
                                                  dlg.btnSave.PerformClick()
                                              End Sub)
            Sign(w, strId, Sub(frm)
                               frm.btnManageSign.PerformClick()
                               frm.btnManageSign.ContextMenuStrip.Items(2).PerformClick()
                           End Sub)
            Assert.Equal({DVCommon.ModMain.Message("A467")}, Messages.ToArray)
            For Each kept In {("WEB_SIGNATURE", New Size(250, 100)), ("WEB_INITIALS", New Size(100, 100))}
                Using bmp As New Bitmap(New IO.MemoryStream(CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT IMAGEFILE FROM SIGNATURE WHERE USERID = 'UR0001' AND SIGNNAME = @N",
                                                                                                             New ArrayList From {"N"}, New ArrayList From {kept.Item1}, True), Byte())))
                    Assert.Equal(kept.Item2, bmp.Size)
                End Using
            Next
            ' with the pair kept (no name of its own), the next window takes the signer's name from the user
            Dim intMarks As Integer = -1
            Sign(w, strId, Sub(frm)
                               frm.btnmyFullname.PerformClick()
                               GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                   Invoke(frm.GdViewerSign, {New MouseEventArgs(MouseButtons.Left, 1, 60, 60, 0)})
                               intMarks = FieldOf(Of ArrayList)(frm, "arrsignobjs").Count
                           End Sub)
            Assert.Equal(1, intMarks)
        End Using
    End Sub
End Class
