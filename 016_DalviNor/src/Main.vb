' Holds shared application state and helpers. When the module is first touched, its field
' initializers read the server name and an encrypted database password from the current user's
' registry, run the password through Decrypt, and build connectionString from both. The other
' helpers read a setting from an XML file in the roaming application-data folder, fetch the next
' rule id through objDBOperation, set a form's embedded icon and trim the working set, and append
' to a size-capped log that the error handlers write to. A second module resolves a ProgID to a
' class in loaded or referenced assemblies before falling back to Visual Basic's CreateObject.
Imports System.Reflection
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports System.Xml
Imports DBOperation
Imports System.Security.Cryptography
Imports System.Text

Module Main
    Public fbcon As FbConnection
    Public show_error As Boolean = False
    Public strDVTitle As String = "ZenriMex"
    Public myMailSafe As Redemption.SafeMailItem
    Public applicationObject As Object
    Public msgForm As DevExpress.XtraEditors.XtraMessageBox
    Private strServerName As String = CStr(My.Computer.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("Server"))
    ''' <summary>
    ''' If decryption fails, Decrypt returns Nothing, and no message box appears because show_error,
    ''' declared above, is already False when this initializer runs.
    ''' </summary>
    Public dbPwd As String = Decrypt(CStr(My.Computer.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB").GetValue("DBpwd")), "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
    ''' <summary>
    ''' Shared field initializers run in declaration order, so strServerName and dbPwd are set
    ''' before this string is built; a missing registry key makes OpenSubKey return Nothing, and the
    ''' module's initialization then throws.
    ''' </summary>
    Public connectionString As String = "Server=" & strServerName & ";Database=ZenriMex;User=SYSDBA;Password=" & dbPwd
    Public objDBOperation As clsDBOperation
    Public newImage As Icon

    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, _
                        ByVal initVector As String, ByVal keySize As Integer) As String
        Try

            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

            '### Convert cipherText to cipherTextBytes
            Dim cipherTextBytes As Byte()
            cipherTextBytes = Convert.FromBase64String(cipherText)

            Dim password As PasswordDeriveBytes
            password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            ' The key length is in bits, so the value of 192 passed above yields 192 / 8 = 24 key
            ' bytes.
            keyBytes = password.GetBytes(CInt(keySize / 8))

            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC

            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream(cipherTextBytes)

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, _
                                            decryptor, _
                                            CryptoStreamMode.Read)

            Dim plainTextBytes As Byte()
            ' ReDim takes an upper bound, so this buffer holds Length + 1 bytes. CBC padding means
            ' the plaintext is never longer than the ciphertext, so it fits, and only the first
            ' DecryptedCount bytes are decoded below.
            ReDim plainTextBytes(cipherTextBytes.Length)

            Dim DecryptedCount As Integer = cryptoStream.Read(plainTextBytes, _
                                                              0, _
                                                              plainTextBytes.Length)
            memoryStream.Close()
            cryptoStream.Close()

            Dim plainText As String
            plainText = Encoding.UTF8.GetString(plainTextBytes, 0, DecryptedCount)

            Return plainText
        Catch ex As Exception
            ' After any exception the function falls through and returns Nothing.
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    Public Function getXml(ByVal tag As String) As String
        Dim XmlRoot As XmlDocument = New XmlDocument()
        Try
            Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenriMex.xml"
            XmlRoot.Load(path)
            ' The tag is lowercased before matching, so callers may pass it in any case.
            Dim nodes As System.Xml.XmlNodeList = XmlRoot.GetElementsByTagName(tag.ToLower)
            ' When no element matches, Item(0) is Nothing and the resulting exception is logged
            ' below; the caller then gets Nothing.
            Return nodes.Item(0).InnerText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    Public Function getMax() As Integer
        Dim max As Integer
        ' Any exception retries the query, up to three attempts; the third one's exception reaches the caller.
        For attempt As Integer = 1 To 3
            Try
                max = CInt(objDBOperation.cmdExecuteScalar("select  max(ruleid)  from rulemaster", False))
                ' An empty table yielding -1 gives id 1. Otherwise the next id is one past the
                ' largest: a maximum of 41 returns 42.
                Return CInt(IIf(max = -1, 1, max + 1))
            Catch ex1 As Exception When attempt < 3
            Finally
                ' Runs after every attempt, whether it succeeded or failed, so each retry starts
                ' with the connection closed.
                objDBOperation.closeConnection()
            End Try
        Next
    End Function
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean
    Public Sub LoadApplicationIcon(ByVal frm As Form)
        Try
            ' The resource name is resolved relative to Main's namespace. Any failure leaves the
            ' form with its current icon and is silently ignored.
            newImage = New Icon(Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(Main), "AppIcon.ico"))
            frm.Icon = newImage
            OptimizeMemory()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub OptimizeMemory()
        Try
            Dim objProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
            ' Passing -1 for both sizes asks Windows to remove as many pages as possible from the
            ' working set; the Boolean result is ignored.
            SetProcessWorkingSetSize(objProcess.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub WriteLog(ByVal action As String)
        Dim SW As StreamWriter
        Try
            ' Every failure in this method is swallowed, so the error handlers that call it cannot
            ' be thrown out by a logging problem.
            If Not File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVClient_Log.log") Then
                SW = File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVClient_Log.log")
            Else
                ' Once the log passes 1,000,000 bytes it is deleted and restarted, so it stays
                ' near that size plus one entry.
                If FileLen(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVClient_Log.log") > 1000000 Then
                    File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVClient_Log.log")
                    SW = File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVClient_Log.log")

                Else
                    SW = File.AppendText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVClient_Log.log")
                End If
            End If
            SW.WriteLine("[" & Now & "] " & action)
        Catch ex As Exception
        Finally
            If SW IsNot Nothing Then SW.Close()
        End Try
    End Sub
End Module

''' <summary>
''' There is no COM here: CreateObject makes the class of a loaded or referenced assembly whose
''' ProgId attribute or full name is the ProgID asked for (Outlook Redemption's safe items, for
''' one), and hands any other name to Visual Basic's CreateObject.
''' </summary>
Module ComObjects
    Public Function CreateObject(ByVal ProgId As String, Optional ByVal ServerName As String = "") As Object
        ' Already-loaded assemblies come first and referenced ones are appended, possibly twice.
        ' The first matching type in that order wins.
        Dim assemblies As New List(Of Assembly)(AppDomain.CurrentDomain.GetAssemblies())
        For Each name As AssemblyName In Assembly.GetExecutingAssembly().GetReferencedAssemblies()
            Try
                assemblies.Add(Assembly.Load(name))
            Catch ex As Exception
            End Try
        Next
        For Each asm As Assembly In assemblies
            Dim types() As Type
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                ' When some types fail to load, the loadable ones are still searched; the Nothing
                ' entries in the partial array are skipped below.
                types = ex.Types
            End Try
            For Each t As Type In types
                If t Is Nothing OrElse Not t.IsClass OrElse t.IsAbstract Then Continue For
                Dim progIdAttr As Runtime.InteropServices.ProgIdAttribute = CType(Attribute.GetCustomAttribute(t, GetType(Runtime.InteropServices.ProgIdAttribute)), Runtime.InteropServices.ProgIdAttribute)
                If String.Equals(t.FullName, ProgId, StringComparison.OrdinalIgnoreCase) OrElse
                   (progIdAttr IsNot Nothing AndAlso String.Equals(progIdAttr.Value, ProgId, StringComparison.OrdinalIgnoreCase)) Then
                    ' Activator.CreateInstance needs a public parameterless constructor on the
                    ' matched class.
                    Return Activator.CreateInstance(t)
                End If
            Next
        Next
        ' Reached only when no class matched by full name or ProgId attribute.
        Return Interaction.CreateObject(ProgId, ServerName)
    End Function
End Module
