Imports Microsoft.Win32

' Check-out, check-in and undo of a vault document as the add-ins have them done: through
' CLSCHECKINCHECKOUT (built into the client) and through clsIPC.MessageParse, on DVSBTEST (see
' OpenvaultTests). The document "Offer.txt" of the folder "Import10 Files\Contracts" holds "first
' draft"; the user's check-out folder is the one the seeded user settings name.
Public Class CheckInOutTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
    ' As the vault names it: the check-out folder (the setting, as the check-out left it), then the
    ' folder path and the name with "\" between.
    Shared ReadOnly Property LocalCopy As String
        Get
            Return CStr(DVCommon.ModMain.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)) & "Import10 Files\Contracts\Offer.txt"
        End Get
    End Property

    Public Sub New()
        Key.SetValue("SQLInstanceName", "localhost")
        Key.SetValue("DBName", If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST"))
        Key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
        Key.SetValue("SYSLG", "UR0001")
        MainModule.Main(New String(0) {})
        For Each strSql As String In {"DELETE FROM FILEVERSION WHERE FILEID LIKE 'FLI20%'", "DELETE FROM CONTAINER WHERE FILEID LIKE 'FLI20%'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID LIKE 'FDI20%'",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG, SECURITYID) VALUES ('FDI2000001', 'Import10 Files', NULL, 'UR0001', 'N', 'SE00000000')",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDI2000002', 'Contracts', 'FDI2000001', 'UR0001', 'N')"}
            DVCommon.ModMain.objDB.cmdExecuteNonQuery(strSql)
        Next
        DVCommon.ModMain.objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILESIZE, VERSIONS, VERSIONNOTE, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG) VALUES ('FLI2000001', 'Offer.txt', 'FDI2000002', 'UR0001', 11, 1, 'first', @DOC, 0, 'N', 0)",
                                                  New ArrayList From {"DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("first draft")})
    End Sub

    Private Shared Function Row(ByVal ParamArray columns() As String) As DataRow
        Dim dt As New DataTable
        For Each c As String In columns
            dt.Columns.Add(c)
        Next
        Dim dr As DataRow = dt.NewRow()
        dr("ID") = "FLI2000001"
        dr("NAME") = "Offer.txt"
        Return dr
    End Function

    Private Shared Function Container(ByVal column As String) As Object
        Return DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT " & column & " FROM CONTAINER WHERE FILEID='FLI2000001'")
    End Function

    Private Shared Sub CheckOut()
        Dim co As New ZenriMex.CLSCHECKINCHECKOUT(False)
        co.SETCHECKOUTPARAMETER(False, False, False)
        Assert.True(co.CHECKOUT(Row("ID", "NAME", "SEID", "OWNERID")))
    End Sub

    ' A document checked out to the check-out folder, edited there and checked
    ' in as a new version: the vault keeps the old content as version 1 (FILEVERSION) and the
    ' document has the new one as version 2; the check-out ends and the local copy goes.
    <Fact>
    Public Sub CheckOutThenCheckIn_AsANewVersion()
        CheckOut()
        Assert.Equal("first draft", IO.File.ReadAllText(LocalCopy))
        Assert.True(CBool(Container("CHECKOUTFLG")))
        Assert.Equal("UR0001", CStr(Container("CHECKOUTBY")).Trim())
        IO.File.WriteAllText(LocalCopy, "second draft")

        Dim ci As New ZenriMex.CLSCHECKINCHECKOUT(False)
        ci.SETCHECKINPARAMETER(True, True, False, False)
        ZenriMex.MainModule.blnCreateVersion = True
        ZenriMex.MainModule.strVersionNote = "reworded"
        Assert.True(ci.CHECKIN(Row("ID", "NAME", "LINKTO", "NOTES", "SECTIONID", "FLAGID", "WFID", "NOTIFYOWNER", "NOTIFYUSER", "NOTIFYUSERLIST")))

        Assert.Equal(2, CInt(Container("VERSIONS")))
        Assert.Equal("reworded", CStr(Container("VERSIONNOTE")))
        Assert.Equal("second draft", Text.Encoding.UTF8.GetString(CType(Container("DOCUMENT"), Byte())))
        Assert.False(CBool(Container("CHECKOUTFLG")))
        Dim versions As DataTable = DVCommon.ModMain.objDB.cmdDataTable("SELECT FILEID, VERSION, VERSIONNOTE, DOCUMENT FROM FILEVERSION WHERE FILEID LIKE 'FLI2000001%'")
        Assert.Equal(1, versions.Rows.Count)
        Assert.Equal("FLI2000001V0001", CStr(versions.Rows(0)("FILEID")))
        Assert.Equal(1, CInt(versions.Rows(0)("VERSION")))
        Assert.Equal("first", CStr(versions.Rows(0)("VERSIONNOTE")))
        Assert.Equal("first draft", Text.Encoding.UTF8.GetString(CType(versions.Rows(0)("DOCUMENT"), Byte())))
        Assert.False(IO.File.Exists(LocalCopy))
    End Sub

    ' Undoing the check-out leaves the vault's content as it was and forgets the local copy.
    <Fact>
    Public Sub UndoCheckout_EndsTheCheckOutAndKeepsTheVaultContent()
        CheckOut()
        IO.File.WriteAllText(LocalCopy, "changes to drop")
        Assert.Equal("FLI2000001", DVCommon.ModMain.FindXMlText(LocalCopy))
        Assert.True(New ZenriMex.CLSCHECKINCHECKOUT(False).UNDOCHECKOUT(Row("ID", "NAME", "SEID", "OWNERID")))
        Assert.False(CBool(Container("CHECKOUTFLG")))
        Assert.Equal("", CStr(Container("COALESCE(CHECKOUTBY, '')")).Trim())
        Assert.Equal("first draft", Text.Encoding.UTF8.GetString(CType(Container("DOCUMENT"), Byte())))
        Assert.Null(DVCommon.ModMain.FindXMlText(LocalCopy))
    End Sub

    ' An add-in's undo (ADUC?local?id) answers DVUC|1|local.
    <Fact>
    Public Sub ADUC_UndoesTheCheckOutAndAnswers()
        CheckOut()
        Dim ipc As New clsIPC
        ipc.MessageParse("ADUC?" & LocalCopy & "?FLI2000001")
        Assert.Equal("DVUC|1|" & LocalCopy, ipc.ReturnMessageIPC)
        Assert.False(CBool(Container("CHECKOUTFLG")))
    End Sub

    ' An add-in's check-in of a saved document (ADCI?local?id?SV) shows the check-in
    ' window; OK checks the local copy in and the answer is DVCI|1|id|SV.
    <Fact>
    Public Sub ADCI_ChecksInThroughTheCheckInWindowAndAnswers()
        CheckOut()
        IO.File.WriteAllText(LocalCopy, "from Excel")
        Dim onIdle As EventHandler = Sub(s, e)
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                             If TypeOf f Is ZenriMex.frmCheckin_new AndAlso f.Visible AndAlso f.Tag Is Nothing Then
                                                 f.Tag = "answered"
                                                 CType(f.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                             End If
                                         Next
                                     End Sub
        AddHandler Application.Idle, onIdle
        Dim ipc As New clsIPC
        Try
            ipc.MessageParse("ADCI?" & LocalCopy & "?FLI2000001?SV")
        Finally
            RemoveHandler Application.Idle, onIdle
        End Try
        Assert.Equal("DVCI|1|FLI2000001|SV", ipc.ReturnMessageIPC)
        Assert.Equal("from Excel", Text.Encoding.UTF8.GetString(CType(Container("DOCUMENT"), Byte())))
        Assert.False(CBool(Container("CHECKOUTFLG")))
    End Sub

    ' An add-in's save (ADSV?file?version?SV?direction) whose Import is pressed with "Import to" left
    ' empty: the import dialog asks for a location and stays open; cancelled, nothing is stored and the answer
    ' is DVSV||||0.
    <Fact>
    Public Sub ADSV_WithNoLocationChosenAsksForOneAndStoresNothing()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "Minutes of the board.docx")
        IO.File.WriteAllText(strFile, "minutes")
        Dim lstMessages As New List(Of String)
        ' a timer answers, as the dialog, once shown, raises no idle event until something happens; the buttons are
        ' pressed after the tick, so that the timer ticks on in the message box the press shows
        Dim user As New Timer With {.Interval = 300}
        AddHandler user.Tick, Sub(s, e)
                                  Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
                                  If f Is Nothing Then Exit Sub
                                  If f.GetType.Name = "MessageBoxForm" Then
                                      Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                      lstMessages.Add(CStr(fi.GetValue(f)) & If(Application.OpenForms.OfType(Of ZenriMex.frmAddFileFolder)().Any(Function(x) x.Visible), " (dialog open)", ""))
                                      f.DialogResult = DialogResult.OK
                                  ElseIf TypeOf f Is ZenriMex.frmAddFileFolder AndAlso f.Tag Is Nothing Then
                                      f.Tag = "importing"
                                      f.BeginInvoke(New Action(Sub()
                                                                   CType(f.Controls.Find("cmdImport", True)(0), Button).PerformClick()
                                                                   f.Tag = "imported"
                                                               End Sub))
                                  ElseIf TypeOf f Is ZenriMex.frmAddFileFolder AndAlso CStr(f.Tag) = "imported" Then
                                      f.Tag = "cancelled"
                                      CType(f.Controls.Find("cmdCancel", True)(0), Button).PerformClick()
                                  End If
                              End Sub
        user.Start()
        Dim ipc As New clsIPC
        Try
            ipc.MessageParse("ADSV?" & strFile & "?16?SV?TO_WORD")
        Finally
            user.Dispose()
            IO.File.Delete(strFile)
        End Try
        Assert.Equal({DVCommon.ModMain.Message("A160") & " (dialog open)"}, lstMessages.ToArray())
        Assert.Equal("DVSV||||0", ipc.ReturnMessageIPC)
        Assert.Equal(0, CInt(DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE FILENAME='Minutes of the board.docx'")))
    End Sub
End Class
