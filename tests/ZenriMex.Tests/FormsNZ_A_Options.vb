Imports System.Windows.Forms
Imports Xunit

' frmOptions (Tools > Options, as the main window opens it): OK keeps the pages' settings for the
' user; without a check-out folder nothing is kept.
Public Class FormsNZ_A_Options
    <Fact>
    Public Sub OkKeepsTheSettingsForTheUser()
        StartClient()
        Dim us = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.IsAllowPDFViewer
        Dim co = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH
        Dim oldPdf As Object = ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(us, False)
        Dim oldXml As Object = ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT USERSETTING_XML FROM USERMASTER WHERE USERID = 'UR0001'", Nothing, Nothing, True)
        Dim strPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "nz" & Guid.NewGuid.ToString("N"))
        Try
            Using frm As New ZenriMex.frmOptions("")
                frm.Show()
                frm.txtChkFld.Text = ""
                frm.cmdOk.PerformClick()
                Assert.NotEqual(DialogResult.OK, frm.DialogResult)
                frm.chkPdfOpen.Checked = Not CBool(oldPdf)
                frm.txtChkFld.Text = strPath
                frm.cmdOk.PerformClick()
                Assert.Equal(DialogResult.OK, frm.DialogResult)
            End Using
            Assert.Equal({DVCommon.ModMain.Message("OP1")}, Messages.ToArray)
            Dim saved As New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
            Assert.Equal(strPath, CStr(saved.GetTagCodeValue(co, "")))
            Assert.Equal(Not CBool(oldPdf), CBool(saved.GetTagCodeValue(us, False)))
        Finally
            ' The user's settings as they were (the other tests' session reads them).
            Exec("UPDATE USERMASTER SET USERSETTING_XML = @X WHERE USERID = 'UR0001'", "X", oldXml)
            ZenriMex.MainModule.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
        End Try
    End Sub
End Class
