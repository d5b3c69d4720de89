Imports System.IO
Imports Xunit
Imports DVCommon

Public Class ModMainTests

    <Fact>
    Public Sub Message_GivesTheTextOfAKnownCode()
        Assert.Equal("You do not have the rights to do this.", ModMain.Message("A49"))
        Assert.Equal("The value is too long. It can have at most 255 characters.", String.Format(ModMain.Message("A11"), 255))
        Assert.Equal("Are you sure you want to delete the selected flag?", ModMain.Message("A268"))
    End Sub

    <Fact>
    Public Sub Message_GivesNothingForAMissingCodeAndLogsIt()
        Dim strCode As String = "NOSUCH" & Guid.NewGuid.ToString("N")
        Assert.Null(ModMain.Message(strCode))
        Assert.Contains("no text for code " & strCode, File.ReadAllText(ModMain.LogFilePath(ModMain.LogLocation.Client)))
    End Sub

    <Fact>
    Public Sub EncryptString_DecryptString_RoundTripWithTheSameKey()
        Dim blnOk As Boolean
        Dim strCipher As String = ModMain.EncryptString("Pass word ♠ 1", "some key")
        Assert.NotEqual("Pass word ♠ 1", strCipher)
        Assert.Equal("Pass word ♠ 1", ModMain.DecryptString(strCipher, "some key", blnOk))
        Assert.True(blnOk)
    End Sub

    <Fact>
    Public Sub DecryptString_WithAWrongKeyGivesNoPlainText()
        Dim blnOk As Boolean = True
        Dim strCipher As String = ModMain.EncryptString("secret", "right key")
        Assert.NotEqual("secret", ModMain.DecryptString(strCipher, "wrong key", blnOk))
        Assert.False(blnOk)
    End Sub

    <Fact>
    Public Sub Encryption_PlaceholderKeysAreTheOneSharedKeySet()
        ' A value stored by one part with a placeholder key is read by another with the default key.
        Dim strStored As String = ComFunctions.Encrypt("db password", "<encryption-passphrase>", "<encryption-salt>", "MD5", 9, "<16-char-init-vector>", 192)
        Assert.Equal("db password", ComFunctions.Decrypt(strStored, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER00", 192))
        Assert.Equal("db password", ModMain.DecryptString(strStored, ""))
        Assert.Equal("2fa secret", ModMain.DecryptString(ModMain.EncryptString("2fa secret", "ENCRYPTION_KEY_PLACEHOLDER"), ""))
    End Sub

    <Fact>
    Public Sub WriteLog_WritesWhereTheLogLocationSays()
        Dim strMark As String = Guid.NewGuid.ToString("N")
        ModMain.WriteLog("client " & strMark)
        ModMain.WriteLogServer("server " & strMark)
        ModMain.WriteLogError(ModMain.LogLocation.SchedulerService, New InvalidOperationException("job " & strMark))
        Dim strClient As String = File.ReadAllText(ModMain.LogFilePath(ModMain.LogLocation.Client))
        Dim strServer As String = File.ReadAllText(ModMain.LogFilePath(ModMain.LogLocation.Server))
        Assert.NotEqual(ModMain.LogFilePath(ModMain.LogLocation.Client), ModMain.LogFilePath(ModMain.LogLocation.Server))
        Assert.Contains("client " & strMark, strClient)
        Assert.DoesNotContain("server " & strMark, strClient)
        Assert.Contains("server " & strMark, strServer)
        Assert.Contains("[SchedulerService] System.InvalidOperationException: job " & strMark, strServer)
    End Sub

    <Fact>
    Public Sub CheckOutAndViewLists_TellWhichVaultDocumentALocalFileIs()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Dim strCheckedOut As String = Path.Combine(strDir, "Report.docx")
        Dim strViewed As String = Path.Combine(strDir, "Plan.xlsx")
        ModMain.AddCheckOutXML("FI00000001", strCheckedOut)
        ModMain.AddViewFileXML(strViewed, "FI00000002")
        Assert.Equal("FI00000001", ModMain.FindXMlText(strCheckedOut.ToUpperInvariant))
        Assert.Null(ModMain.FindXMlText(strViewed))
        Assert.Equal("FI00000002", ModMain.FindViewFileXmlValue(strViewed))
        ModMain.RemoveCheckOutXML("FI00000001")
        Assert.Null(ModMain.FindXMlText(strCheckedOut))
    End Sub

End Class
