Imports System.IO
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' Word (the Office stand-in, Word 16) with the Word add-in (008) started and its ribbon (Ribbon
''' XML) shown, once for the tests, as VSTO loads an add-in once per process; Word closing stops
''' the add-in (its idle timer and task panes go).
''' </summary>
Public Class WordHost
    Implements IDisposable

    Public ReadOnly App As New Word.Application()
    Public ReadOnly AddIn As DVSBWord07.ThisAddIn

    Public Sub New()
        If Directory.Exists(WordAddInTests.Work) Then Directory.Delete(WordAddInTests.Work, True)
        AddInSession.Prepare(WordAddInTests.Work)
        AddIn = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBWord07.ThisAddIn)(App)
        AddIn.CustomUI.Load("Microsoft.Word.Document")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Microsoft.Office.Tools.AddInRuntime.Stop(AddIn)
    End Sub
End Class

' The Word add-in on DVSBTEST (DB_NAME; DB_PASSWORD, default masterkey), as the host example runs
' it: the seeded administrator UR0001 is logged in (HKCU Software\Melranex\DVSB, LIn), a process
' named dvClient (a copy of sleep) stands for the running client, check-outs go to the work
' folder. The vault folder "Word08 Files\Letters" holds "Contract.docx". Each test makes Word the
' host the add-ins' shared module talks to again.
Partial Public Class WordAddInTests
    Implements IClassFixture(Of WordHost), IDisposable

    Friend Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "DVSBWord07.Tests")
    ReadOnly session As AddInSession
    ReadOnly app As Word.Application
    ReadOnly addin As DVSBWord07.ThisAddIn

    Public Sub New(ByVal host As WordHost)
        app = host.App
        addin = host.AddIn
        session = New AddInSession(Work, "revised in Word")
        For Each strSql As String In {"DELETE FROM FILEVERSION WHERE FILEID STARTING WITH 'FLW8'", "DELETE FROM CONTAINER WHERE FOLDERID STARTING WITH 'FDW8'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID STARTING WITH 'FDW8'",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG, SECURITYID) VALUES ('FDW8000001', 'Word08 Files', NULL, 'UR0001', 'N', 'SE00000000')",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDW8000002', 'Letters', 'FDW8000001', 'UR0001', 'N')"}
            DVCommon.ModMain.objDB.cmdExecuteNonQuery(strSql)
        Next
        DVCommon.ModMain.objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG) VALUES ('FLW8000001', 'Contract.docx', 'FDW8000002', 'UR0001', 13, 1, @DOC, 0, 'N', 0)",
                                                  New ArrayList From {"DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("Contract 2024")})
        DVCommon.ModMain.objApplication = app
        DVCommon.ModMain.appVersion = 16
    End Sub

    ''' <summary>Presses the add-in's ribbon control of that id (its onAction, as Word calls it).</summary>
    Private Sub Press(ByVal strId As String)
        addin.CustomUI.Control(strId).Click()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each doc As Word.Document In app.Documents.Cast(Of Word.Document)().ToArray()
            DVCommon.ModMain.ArrCheckOutDocument.Remove(doc.FullName)
            doc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
        Next
        session.Dispose()
    End Sub
End Class
