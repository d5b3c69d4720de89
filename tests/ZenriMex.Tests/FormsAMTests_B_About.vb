Imports Xunit

' frmAbout (the main window's About): the edition and the version the client's installer leaves.
Public Class FormsAMTests_B_About
    <Fact>
    Public Sub AboutShowsTheEditionAndTheInstalledVersion()
        Start()
        MainWindow()
        Dim strText As String = Nothing
        OnDialog("frmAbout") = Sub(f)
                                   Dim frm = CType(f, ZenriMex.frmAbout)
                                   strText = frm.lblAbout.Text
                                   frm.cmdClose.PerformClick()
                               End Sub
        ZenriMex.MainModule.objMain.mnuAbout.PerformClick()
        Assert.Contains("Melranex Small Business Edition - " & ZenriMex.My.Resources.lblAbout_Text1 & GetType(ZenriMex.frmAbout).Assembly.GetName.Version.ToString, strText)
    End Sub
End Class
