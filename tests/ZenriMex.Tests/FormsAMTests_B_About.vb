Imports Microsoft.Win32
Imports Xunit

' frmAbout (the main window's About): the edition and the version the registry holds.
Public Class FormsAMTests_B_About
    <Fact>
    Public Sub AboutShowsTheEditionAndTheInstalledVersion()
        Start()
        MainWindow()
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
        Dim oldVersion As Object = key.GetValue("Version"), oldCulture As Object = key.GetValue("LNCULTURE")
        Dim strText As String = Nothing
        Try
            key.SetValue("Version", "7.4.2")
            key.SetValue("LNCULTURE", "en-US")
            OnDialog("frmAbout") = Sub(f)
                                       Dim frm = CType(f, ZenriMex.frmAbout)
                                       strText = frm.lblAbout.Text
                                       frm.cmdClose.PerformClick()
                                   End Sub
            ZenriMex.MainModule.objMain.mnuAbout.PerformClick()
        Finally
            If oldVersion Is Nothing Then key.DeleteValue("Version", False) Else key.SetValue("Version", oldVersion)
            If oldCulture Is Nothing Then key.DeleteValue("LNCULTURE", False) Else key.SetValue("LNCULTURE", oldCulture)
            key.Close()
        End Try
        Assert.Contains("Melranex Small Business Edition - " & ZenriMex.My.Resources.lblAbout_Text1 & "7.4.2", strText)
    End Sub
End Class
