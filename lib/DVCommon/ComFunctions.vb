Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The encryption the suite stores passwords, keys and settings with (Rijndael, CBC, a key
''' derived from a pass phrase and a salt). Every part reads what another wrote, so all of them
''' use one key set: a pass phrase, salt or init vector given as a placeholder (a redacted literal
''' such as "&lt;PASSPHRASE&gt;" or "PASSPHRASE_PLACEHOLDER") stands for that key set's value.
''' </summary>
Public Module ComFunctions

    Friend Const SharedPassPhrase As String = "1m22vvv5"
    Friend Const SharedSaltValue As String = "s@1tValue"
    Friend Const SharedHashAlgorithm As String = "MD5"
    Friend Const SharedPasswordIterations As Integer = 9
    Friend Const SharedInitVector As String = "@1B2c3D4e5F6g7H8"
    Friend Const SharedKeySize As Integer = 192

    ''' <summary>The shared value where a placeholder (or nothing) is given, else the value itself.</summary>
    Friend Function KeyPart(ByVal value As String, ByVal sharedValue As String) As String
        If String.IsNullOrEmpty(value) Then Return sharedValue
        If (value.StartsWith("<") AndAlso value.EndsWith(">")) OrElse value.ToUpperInvariant.Contains("PLACEHOLDER") Then
            Return sharedValue
        End If
        Return value
    End Function

    Public Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(KeyPart(initVector, SharedInitVector))
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(KeyPart(saltValue, SharedSaltValue))
            Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)
            Dim password As New PasswordDeriveBytes(KeyPart(passPhrase, SharedPassPhrase), saltValueBytes, hashAlgorithm, passwordIterations)
            Dim keyBytes As Byte() = password.GetBytes(keySize \ 8)
            Using symmetricKey As New RijndaelManaged()
                symmetricKey.Mode = CipherMode.CBC
                Using encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
                    Using memoryStream As New MemoryStream()
                        Using cryptoStream As New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)
                            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
                            cryptoStream.FlushFinalBlock()
                            Return Convert.ToBase64String(memoryStream.ToArray())
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>The plain text of a value Encrypt gave; Nothing when it cannot be decrypted (wrong key or not a cipher text).</summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(KeyPart(initVector, SharedInitVector))
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(KeyPart(saltValue, SharedSaltValue))
            Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)
            Dim password As New PasswordDeriveBytes(KeyPart(passPhrase, SharedPassPhrase), saltValueBytes, hashAlgorithm, passwordIterations)
            Dim keyBytes As Byte() = password.GetBytes(keySize \ 8)
            Using symmetricKey As New RijndaelManaged()
                symmetricKey.Mode = CipherMode.CBC
                Using decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)
                    Using memoryStream As New MemoryStream(cipherTextBytes)
                        Using cryptoStream As New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)
                            Using plain As New MemoryStream()
                                cryptoStream.CopyTo(plain)
                                Return Encoding.UTF8.GetString(plain.ToArray())
                            End Using
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return Nothing
        End Try
    End Function

End Module
