Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Shares one MMFVariables between the client's processes through a file under the user's
''' application data (Melranex\DVVariables.xml). strDVVariables is this process's copy.
''' </summary>
Public Module SharedMMF

    Public Enum MapMode
        Read = 0
        Write = 1
    End Enum

    ''' <summary>The shared settings the client writes one at a time, by name.</summary>
    Public Enum constMMF
        PrintOption
    End Enum

    Public strDVVariables As New MMFVariables

    Private Function SharedFile() As String
        Return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex"), "DVVariables.xml")
    End Function

    ''' <summary>
    ''' Read: loads the shared settings into strDVVariables (the defaults while nothing was shared
    ''' yet). Write: shares strDVVariables. Both return strDVVariables.
    ''' </summary>
    Public Function ReadObjectFromMMF(ByVal mode As MapMode) As Object
        Dim serializer As New XmlSerializer(GetType(MMFVariables))
        Try
            SyncLock GetType(SharedMMF)
                If mode = MapMode.Write Then
                    Directory.CreateDirectory(Path.GetDirectoryName(SharedFile))
                    Using stream As New FileStream(SharedFile, FileMode.Create, FileAccess.Write, FileShare.Read)
                        serializer.Serialize(stream, strDVVariables)
                    End Using
                ElseIf File.Exists(SharedFile) Then
                    Using stream As New FileStream(SharedFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        strDVVariables = CType(serializer.Deserialize(stream), MMFVariables)
                    End Using
                End If
            End SyncLock
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Return strDVVariables
    End Function

End Module
