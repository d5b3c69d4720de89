Imports System.Drawing
Imports Xunit

' frmDrawSign and frmSelectSign from the signing window's Manage Sign: initials and a signature drawn
' in the chosen ink (Save wants both), kept as the user's signature and initials (WEB_SIGNATURE,
' WEB_INITIALS), which the signing window reads; a typed pair then takes their place.
Public Class FormsAMTests_B_DrawSign
    ''' <summary>A stroke of the mouse over the pad, from one point to another.</summary>
    Private Shared Sub Stroke(ByVal pad As Control, ByVal p1 As Point, ByVal p2 As Point)
        For Each step1 In {("OnMouseDown", p1), ("OnMouseMove", p2), ("OnMouseUp", p2)}
            GetType(Control).GetMethod(step1.Item1, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(pad, {New MouseEventArgs(MouseButtons.Left, 1, step1.Item2.X, step1.Item2.Y, 0)})
        Next
    End Sub

    ''' <summary>The user's kept picture of that name.</summary>
    Private Shared Function Kept(ByVal strName As String) As Byte()
        Return CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT IMAGEFILE FROM SIGNATURE WHERE USERID = 'UR0001' AND SIGNNAME = @N", New ArrayList From {"N"}, New ArrayList From {strName}, True), Byte())
    End Function

    <Fact>
    Public Sub APairDrawnIsKeptForTheSigningWindowAndATypedOneTakesItsPlace()
        Using w As New MainBWindow("Sign")
            FormsNZ_SG_SignDocument.OwnCertificate()
            Exec("DELETE FROM SIGNATURE WHERE USERID = 'UR0001'")
            Dim strId As String = w.AddDocument(Unique("Lease").Replace(" ", "_") & ".pdf", IO.File.ReadAllBytes(NewPdf("lease")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            Dim read As DataTable = Nothing
            OnDialog("frmDrawSign") = Later(Sub(f)
                                                Dim dlg As ZenriMex.frmDrawSign = CType(f, ZenriMex.frmDrawSign)
                                                dlg.rdgPens.SelectedIndex = 1
                                                Stroke(dlg.picInitials, New Point(5, 10), New Point(40, 10))
                                                dlg.btnSave.PerformClick()
                                                Stroke(dlg.picSignature, New Point(5, 10), New Point(60, 10))
                                                dlg.btnSave.PerformClick()
                                            End Sub)
            OnDialog("frmSignDocument") = Later(Sub(f)
                                                    Dim frm As ZenriMex.frmSignDocument = CType(f, ZenriMex.frmSignDocument)
                                                    frm.btnManageSign.PerformClick()
                                                    frm.btnManageSign.ContextMenuStrip.Items(0).PerformClick()
                                                    read = FieldOf(Of DataTable)(frm, "dtsignatures").Copy
                                                    OnDialog("frmSelectSign") = Later(Sub(g)
                                                                                          Dim dlg As ZenriMex.frmSelectSign = CType(g, ZenriMex.frmSelectSign)
                                                                                          dlg.txtInitials.Text = "JB"
                                                                                          dlg.txtSign.Text = "Jo Bloggs"
                                                                                          Application.DoEvents()
                                                                                          dlg.btnSave.PerformClick()
                                                                                      End Sub)
                                                    frm.btnManageSign.ContextMenuStrip.Items(1).PerformClick()
                                                    frm.btnCancel_UndoCheckout.PerformClick()
                                                End Sub)
            w.Frm.tbtnesign.PerformClick()
            Assert.Contains("Please draw a signature.", Messages)
            ' the window reads the drawn pair: both pictures in the blue ink
            Dim drawn As Dictionary(Of String, Byte()) = read.Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("SIGNNAME")), Function(r) CType(r("IMAGEFILE"), Byte()))
            Assert.Equal({"WEB_INITIALS", "WEB_SIGNATURE"}, drawn.Keys.OrderBy(Function(k) k))
            For Each pixel In {("WEB_INITIALS", 20), ("WEB_SIGNATURE", 30)}
                Using bmp As New Bitmap(New IO.MemoryStream(drawn(pixel.Item1)))
                    Dim c As Color = bmp.GetPixel(pixel.Item2, 10)
                    Assert.True(c.A > 128 AndAlso c.B > 128 AndAlso c.R < 64 AndAlso c.G < 64, c.ToString)
                End Using
            Next
            ' the typed pair took their place (the name typed, not the empty box's placeholder)
            Assert.Equal("2", Scalar("SELECT COUNT(*) FROM SIGNATURE WHERE USERID = 'UR0001'"))
            For Each strName As String In drawn.Keys
                Assert.NotEqual(drawn(strName), Kept(strName))
            Next
            Using bmp As New Bitmap(New IO.MemoryStream(Kept("WEB_SIGNATURE")))
                Assert.NotEqual(New Size(520, 208), bmp.Size)
            End Using
        End Using
    End Sub
End Class
