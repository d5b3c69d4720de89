Imports System.Windows.Forms
Imports Xunit

' frmSearch (from the main window of a signed-in user): the documents whose index value of a
' property is the one asked for.
Public Class FormsNZ_SearchTests
    <Fact>
    Public Sub ProfilePropertySearchFindsTheDocumentWithThatValue()
        Start()
        ZenriMex.ClientStart.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = 'UR0001'").Rows(0))
        If ZenriMex.MainModule.mySocket Is Nothing Then
            ZenriMex.MainModule.strServerName = "127.0.0.1"
            ZenriMex.MainModule.mySocket = New ZenriMex.clsClientSocket
        End If
        ' A main window of its own, shown (loaded); the other tests' window and icon keys come back after.
        Dim previous As ZenriMex.frmMain = ZenriMex.MainModule.objMain
        Dim icons As ArrayList = DirectCast(ZenriMex.MainModule.IconArrayMain.Clone(), ArrayList)
        ZenriMex.MainModule.objMain = New ZenriMex.frmMain
        ZenriMex.MainModule.objMain.Show()
        For i As Integer = 1 To 100
            Application.DoEvents()
            If ZenriMex.MainModule.objMain.tcmain.SelectedTabPage IsNot Nothing Then Exit For
            Threading.Thread.Sleep(50)
        Next
        ' Folders other tests leave without an owner stop the window's load before its first tab.
        If ZenriMex.MainModule.objMain.tcmain.SelectedTabPage Is Nothing Then
            ZenriMex.MainModule.objMain.AddTabPage()
            ZenriMex.MainModule.objMain.tcmain.SelectedTabPageIndex = 0
        End If
        Try
            Dim strFolder As String = NewCabinet(Unique("Invoices"))
            Dim strCustomer As String = Unique("ACME")
            Exec("DELETE FROM PROFILEPROPERTIES WHERE PROFILEID = 'PF9301'")
            Exec("DELETE FROM PROFILE WHERE PROFILEID = 'PF9301'")
            Exec("DELETE FROM PROPERTIES WHERE PROPERTYID = 'PR9301'")
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PF9301', 'Invoice')")
            Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PR9301', 'Customer', 'TEXT')")
            Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES ('PF9301', 'PR9301', 1)")
            Dim ids As New List(Of String)
            For Each strValue As String In {strCustomer, "Other customer"}
                Dim strFile As String = "FL" & (80000000 + ids.Count * 1000000 + New Random().Next(999999)).ToString
                ids.Add(strFile)
                Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG, PROFID, FILECREATEDDATE, FILEMODIFIEDDATE, SECURITYID, FILESIZE, VERSIONS) " &
                     "SELECT @ID, @N, FOLDERID, 'UR0001', 0, 'N', 'PF9301', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, SECURITYID, 2048, 1 FROM FOLDERSTRUCTURE WHERE FOLDERID = @FD",
                     "ID", strFile, "N", strValue & ".pdf", "FD", strFolder)
                Exec("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES (@ID, 'PR9301', @V)", "ID", strFile, "V", strValue)
            Next
            Using frm As New ZenriMex.frmSearch(">", False, False)
                frm.Show()
                frm.chkProfileSearch.Checked = True
                frm.dtSearchProfile.Rows.Clear()
                frm.dtSearchProfile.Rows.Add("AND", "PF9301", "PR9301", "IS", strCustomer, "TEXT")
                frm.cmdSearch_Click(Nothing, Nothing)
                Dim until As Date = Now.AddSeconds(20)
                Do While (frm.dtSearchTab Is Nothing OrElse frm.dtSearchTab.Rows.Count = 0) AndAlso Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Loop
                Dim found As List(Of String) = frm.dtSearchTab.Rows.Cast(Of DataRow).Select(Function(r) r("ID").ToString.Trim).ToList
                Assert.Contains(ids(0), found)
                Assert.DoesNotContain(ids(1), found)
            End Using
        Finally
            ZenriMex.MainModule.objMain.Dispose()
            ZenriMex.MainModule.objMain = previous
            ZenriMex.MainModule.IconArrayMain.Clear()
            ZenriMex.MainModule.IconArrayMain.AddRange(icons)
            ZenriMex.ClientStart.EndSession()
        End Try
    End Sub
End Class
