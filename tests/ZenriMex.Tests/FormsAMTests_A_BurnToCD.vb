Imports System.IO
Imports Xunit

' File > Burn to CD/DVD on a document chosen in the grid: frmBurnToCD's Burn exports the document,
' writes it to the disc as a new session and verifies it (the burner's stand-in keeps the disc in its
' default folder, the DiscBurner folder of the user's documents; a blank disc is an empty folder).
Public Class FormsAMTests_A_BurnToCD
    <Fact>
    Public Sub BurnWritesTheChosenDocumentsToTheDiscAndVerifiesThem()
        Dim strDisc As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "DiscBurner")
        Directory.CreateDirectory(strDisc)
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Minutes"))
            Dim strFolder As String = NewSubfolder(strCab, "2026")
            NewDocument(strFolder, "march.txt", "board minutes")
            ShowFolder(frm, strCab & "\" & strFolder)
            SelectRows(frm, "march.txt")
            Assert.True(frm.mnuBurnToCDDVD.Enabled)
            Dim strVerified As String = Nothing, strSpeed As String = Nothing
            OnDialog("frmBurnToCD") = Sub(f)
                                          f.BeginInvoke(Sub()
                                                            Dim dlg As ZenriMex.frmBurnToCD = CType(f, ZenriMex.frmBurnToCD)
                                                            strSpeed = dlg.cmbSpeed.Text
                                                            dlg.cmdBurn.PerformClick()
                                                            WaitUntil(Function() dlg.lblVerifyMessage.Text = ZenriMex.My.Resources.Burn_msg_verifySuccess)
                                                            strVerified = dlg.lblVerifyMessage.Text
                                                            dlg.Close()
                                                        End Sub)
                                      End Sub
            frm.mnuBurnToCDDVD.PerformClick()
            Assert.Equal(ZenriMex.My.Resources.Burn_msg_verifySuccess, strVerified)
            ' (the drive's speeds listed, the lowest chosen)
            Assert.Equal("1x (150 KB/s)", strSpeed)
            Dim burnt() As String = Directory.GetFiles(strDisc, "*", SearchOption.AllDirectories)
            ' (the export keeps the document's place below its cabinet)
            Assert.Equal({Path.Combine(strDisc, "session1", "2026", "march.txt")}, burnt)
            Assert.Equal("board minutes", File.ReadAllText(burnt(0)))
        Finally
            CloseMain(frm)
            Directory.Delete(strDisc, True)
        End Try
    End Sub
End Class
