Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' What the extension finds on a machine where the client is installed and a user is logged in,
''' for the tests: HKCU Software\Melranex\DVSB pointing at the test database (DB_NAME, default
''' DVSBTEST; DB_PASSWORD, default masterkey) with the test user URT301 (no administrator) logged
''' in, a running process named dvClient (a copy of sleep stands for the client), and a vault of
''' its own: cabinet "T3 Cabinet" with folders "Letters" (listed) and "Secret" (no LIST right),
''' files "a.txt" and "b.pdf" (listed) and "c.doc" (no LIST right) in Letters, and a cabinet
''' "T3 Hidden" the user may not list. The registry values are put back by Dispose.
''' </summary>
Public Class TestVault
    Implements IDisposable

    Public Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Public Shared ReadOnly Db As String = If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST")
    Public Const User As String = "URT301"
    Shared ReadOnly Names As String() = {"SYSLG", "LIn", "AppPath", "SQLInstanceName", "DBName", "DBpwd", "LNCULTURE"}

    ReadOnly key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
    ReadOnly saved As Object()
    ReadOnly client As Process

    Public Sub New()
        saved = Names.Select(Function(n) key.GetValue(n)).ToArray()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "DVNamespaceExtension.Tests")
        Directory.CreateDirectory(dir)
        key.SetValue("SYSLG", User)
        key.SetValue("LIn", "True")
        key.SetValue("AppPath", dir)
        key.SetValue("SQLInstanceName", "127.0.0.1")
        key.SetValue("DBName", Db)
        key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
        key.SetValue("LNCULTURE", "en-US")
        Dim exe As String = Path.Combine(dir, "dvClient")
        If Not File.Exists(exe) Then File.Copy("/bin/sleep", exe)
        client = Process.Start(exe, "600")
        ' The add-ins look for the client by process name, which the new process has only once it runs the copy.
        For i As Integer = 1 To 100
            If Process.GetProcessesByName("dvClient").Any(Function(p) p.Id = client.Id) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Sql("DELETE FROM CONTAINER WHERE FILEID STARTING WITH 'FLT3' OR FOLDERID STARTING WITH 'FDT3'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID STARTING WITH 'FDT3'",
            "DELETE FROM SECURITY WHERE SECURITYID STARTING WITH 'SET3'",
            "INSERT INTO SECURITY (SECURITYID, USERID, URIGHTS) VALUES ('SET3000001', '" & User & "', 'YYYYYYYYYYYY')",
            "INSERT INTO SECURITY (SECURITYID, USERID, URIGHTS) VALUES ('SET3000002', '" & User & "', 'NYYNYYYYYYYY')",
            Folder("FDT3000001", "T3 Cabinet", Nothing, "SET3000001"), Folder("FDT3000002", "T3 Hidden", Nothing, "SET3000002"),
            Folder("FDT3000003", "Letters", "FDT3000001", "SET3000001"), Folder("FDT3000004", "Secret", "FDT3000001", "SET3000002"),
            FileRow("FLT3000001", "a.txt", "SET3000001"), FileRow("FLT3000002", "b.pdf", "SET3000001"), FileRow("FLT3000003", "c.doc", "SET3000002"))
    End Sub

    Private Shared Function Folder(ByVal id As String, ByVal name As String, ByVal parent As String, ByVal security As String) As String
        Return "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERCREATEDATE, FOLDERMODIFIEDDATE, FOLDERDELETEFLAG, SECURITYID, ICONID) VALUES ('" &
               id & "', '" & name & "', " & If(parent Is Nothing, "NULL", "'" & parent & "'") & ", 'UR0001', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 'N', '" & security & "', 1)"
    End Function

    Private Shared Function FileRow(ByVal id As String, ByVal name As String, ByVal security As String) As String
        Return "INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, FILECREATEDDATE, FILEMODIFIEDDATE, FILEDELETEFLAG, SECURITYID, VERSIONS) VALUES ('" &
               id & "', '" & name & "', 'FDT3000003', 2048, 'UR0001', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 'N', '" & security & "', 1)"
    End Function

    Public Shared Sub Sql(ByVal ParamArray statements() As String)
        Using objDB As New DBOperation.clsDBOperation("Server=127.0.0.1;Database=" & Db & ";User=SYSDBA;Password=" & Pwd)
            For Each statement As String In statements
                objDB.cmdExecuteNonQuery(statement)
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not client.HasExited Then client.Kill()
        For i As Integer = 0 To Names.Length - 1
            If saved(i) Is Nothing Then key.DeleteValue(Names(i), False) Else key.SetValue(Names(i), saved(i))
        Next
    End Sub
End Class
