Imports LogicNP.EZNamespaceExtensions
Imports DVNamespaceExtension

' In a Save dialog, OK on a new name asks for the folder profile's required properties;
' the file the application then writes there is filed by DVImport (SHELLDVOPENSAVE?SAVE) with
' that profile and the value given.
Public Class SaveDialogProfileTests
    Implements IClassFixture(Of TestVault)

    <Fact>
    Public Sub SaveDialog_FilesTheNewFileWithItsProfileAndValue()
        TestVault.Sql("UPDATE OR INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PPT3000001', 'Customer', 'Text') MATCHING (PROPERTYID)",
                      "UPDATE OR INSERT INTO PROFILE (PROFILEID, PROFILENAME, PROFILEDESC, ISLIVE) VALUES ('PRT3000001', 'T3 Letter', 'Letters', 0) MATCHING (PROFILEID)",
                      "UPDATE OR INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, REQUIREDFIELD, SEQUENCE) VALUES ('PRT3000001', 'PPT3000001', 1, 1) MATCHING (PROFILEID, PROPERTYID)",
                      "UPDATE OR INSERT INTO FOLDERPROFILE (FOLDERID, PROFILEID, DEFAULTPROFILE) VALUES ('FDT3000003', 'PRT3000001', 1) MATCHING (FOLDERID, PROFILEID)")
        ' The user answers the dialog on top: OK with the required value empty (a message box says so: OK),
        ' then with it filled in.
        Dim answer As EventHandler = Sub(sender, e)
                                         Dim form As Form = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).LastOrDefault()
                                         If form Is Nothing OrElse form.Tag Is "answered" Then Return
                                         If form.Name <> "frmReqProperty" Then
                                             form.Tag = "answered"
                                         ElseIf form.Tag Is Nothing Then
                                             form.Tag = "tried"
                                         Else
                                             form.Tag = "answered"
                                             For Each row As DataRow In CObj(AllControls(form).First(Function(c) c.GetType().Name = "ProfileProperty")).dtProp.Rows
                                                 If CBool(row("REQUIREDFIELD")) Then row("PROPERTYVALUE") = "Example Ltd"
                                             Next
                                         End If
                                         AllControls(form).OfType(Of Button)().First(Function(b) b.Name = "btnOK" OrElse b.Text.Replace("&", "") = "OK").PerformClick()
                                     End Sub
        AddHandler Application.Idle, answer
        Dim root As New CabinetItem()
        root.HostType = CType(1, CommonDialogType)
        Dim cabinet As NSEFolder = root.BindToObject(root.EnumObjects(ChildrenType.Folders).Single(Function(i) i.GetDisplayName() = "T3 Cabinet").GetIDList())
        Dim folder As NSEFolder = cabinet.BindToObject(cabinet.EnumObjects(ChildrenType.Folders).Single(Function(i) i.GetDisplayName() = "Letters").GetIDList())
        folder.HostType = CType(1, CommonDialogType)
        Dim item As NSEItem = folder.ParseDisplayName("Saved minutes.txt", True)
        ' The dialog asks the folder's file-system path, where the application will write the file.
        Dim strTarget As String = folder.GetDisplayNameEx(DisplayNameFlags.ForceFileSystem)
        Try
            folder.OnCommonDialogOKButtonClicked(New CommonDialogOKButtonClickedEventArgs(item.GetDisplayName()))
        Finally
            RemoveHandler Application.Idle, answer
        End Try
        IO.File.WriteAllText(IO.Path.Combine(strTarget, "Saved minutes.txt"), "Minutes of the meeting")
        ' DVImport files it on the dialog's own thread; its row and values are committed together.
        Dim file As DataTable = Nothing
        Using objDB As New DBOperation.clsDBOperation("Server=127.0.0.1;Database=" & TestVault.Db & ";User=SYSDBA;Password=" & TestVault.Pwd)
            For i As Integer = 1 To 600
                file = objDB.cmdDataTable("SELECT C.PROFID, P.PROPERTYVALUE FROM CONTAINER C LEFT JOIN FILEPROPERTIES P ON P.FILEID = C.FILEID WHERE C.FOLDERID = 'FDT3000003' AND C.FILENAME = 'Saved minutes.txt'")
                If file.Rows.Count > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
        End Using
        ' (till the save's thread has ended: one still running when the assembly unloads is aborted, and its
        ' error message box then holds the unload)
        For i As Integer = 1 To 600
            If Not DVNamespaceExtension.Module1.Dowait Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("PRT3000001", CStr(file.Rows(0)("PROFID")).Trim())
        Assert.Equal("Example Ltd", CStr(file.Rows(0)("PROPERTYVALUE")))
    End Sub

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Class
