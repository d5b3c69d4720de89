Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' The main window's upload-request link of a cabinet (J-018m-45), from the tree's menu. Mail goes through Simple MAPI (the setting "e-mail using" 1), whose stand-in writes an
' .eml into the pickup folder the Mail settings name.
Public Class MainTests_E_Share

    ''' <summary>Runs act with the portal's address set and mail handed to Simple MAPI's pickup folder; gives the folder.</summary>
    Private Shared Function WithWebHostAndMail(ByVal act As Action) As String
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsE", Guid.NewGuid.ToString("N"))
        Dim strOld As String = Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME = 'WEBHOST'")
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB\Mail")
        Dim oldFolder As Object = key.GetValue("PickupFolder")
        Dim oldUsing As Object = ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EMAILUSING, Nothing)
        Exec("UPDATE SERVERSETTINGS SET TAGVAL = 'http://portal.test' WHERE TAGNAME = 'WEBHOST'")
        Try
            key.SetValue("PickupFolder", strDir)
            key.Flush()
            ZenriMex.MainModule.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EMAILUSING, 1)
            act()
        Finally
            Exec("UPDATE SERVERSETTINGS SET TAGVAL = @V WHERE TAGNAME = 'WEBHOST'", "V", strOld)
            If oldFolder Is Nothing Then key.DeleteValue("PickupFolder", False) Else key.SetValue("PickupFolder", oldFolder)
            key.Flush()
            key.Close()
            ZenriMex.MainModule.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EMAILUSING, If(oldUsing, 0))
        End Try
        Return strDir
    End Function

    ''' <summary>The text of the one mail written into the folder (its first part, base64).</summary>
    Private Shared Function OneMail(ByVal strDir As String) As String
        Dim strEml As String = IO.File.ReadAllText(IO.Directory.GetFiles(strDir, "*.eml").Single)
        Dim strPart As String = strEml.Substring(strEml.IndexOf("Content-Type: text/plain"))
        strPart = strPart.Substring(strPart.IndexOf(vbCrLf & vbCrLf) + 4)
        Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(strPart.Substring(0, strPart.IndexOf("--")).Replace(vbCrLf, "")))
    End Function

    <Fact>
    Public Sub CopyUploadLinkOfACabinetStoresARequestIntoItAndCopiesItsAddress()
        Using w As New MainBWindow("Upload")
            w.ShowCabinet(0)
            ZenriMex.MainModule.blnClickOnGrid = False
            WithWebHostAndMail(Sub() w.Frm.submnuCopyUploadLnk.PerformClick())

            Dim dt As DataTable = ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM REQUESTLINK WHERE DESTFOLDERID = '" & w.CabinetId & "'")
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal("UR0001", CStr(dt.Rows(0)("NOTIFYUSERS")).Trim)
            Assert.Equal(Now.Date.AddDays(30), CDate(dt.Rows(0)("EXPIRYDATE")).Date)
            Assert.Equal("http://portal.test/requestlink.aspx?tokenid=" & CStr(dt.Rows(0)("TOKENID")).Trim, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub EmailUploadLinkMailsTheRequestsAddress()
        Using w As New MainBWindow("Upload mail")
            w.ShowCabinet(0)
            ZenriMex.MainModule.blnClickOnGrid = False
            Dim strDir As String = WithWebHostAndMail(Sub() w.Frm.submnuEmailUploadLnk.PerformClick())

            Dim strToken As String = Scalar("SELECT TRIM(TOKENID) FROM REQUESTLINK WHERE DESTFOLDERID = @F", "F", w.CabinetId)
            Assert.Contains("http://portal.test/requestlink.aspx?tokenid=" & strToken, OneMail(strDir))
        End Using
    End Sub

    <Fact>
    Public Sub EditUploadLinkOfACabinetStoresTheRequestTheDialogGives()
        Using w As New MainBWindow("Upload edit")
            w.ShowCabinet(0)
            ZenriMex.MainModule.blnClickOnGrid = False
            OnDialog("frmRequestLink") = Sub(f)
                                             Dim frm As ZenriMex.frmRequestLink = CType(f, ZenriMex.frmRequestLink)
                                             frm.txtEmailTo.Text = "supplier@example.com"
                                             frm.chkExtensions.Checked = True
                                             frm.txtExtensions.Text = ".pdf"
                                             frm.spnFileCount.Value = 3
                                             frm.cmdOK.PerformClick()
                                         End Sub
            WithWebHostAndMail(Sub() w.Frm.submnuEditUploadLnk.PerformClick())

            Dim dt As DataTable = ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM REQUESTLINK WHERE DESTFOLDERID = '" & w.CabinetId & "'")
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal("supplier@example.com|.pdf|3", CStr(dt.Rows(0)("EMAILEDTO")).Trim & "|" & CStr(dt.Rows(0)("EXTENSIONS")).Trim & "|" & CStr(dt.Rows(0)("FILECOUNT")))
            Assert.True(CBool(dt.Rows(0)("REQUIREEXTENSION")))
        End Using
    End Sub
End Class
