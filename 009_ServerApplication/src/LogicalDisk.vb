''' <summary>
''' A disk as the backup wizard reads it from WMI's win32_logicaldisk (FreeSpace, DriveType: 2
''' removable, 3 local, 4 network, 5 CD), taken from the drive that holds the given path, so the
''' free-space and network-drive checks also run where WMI can't be had.
''' </summary>
Public Class LogicalDisk

    Private ReadOnly drive As IO.DriveInfo

    ''' <summary>The disk of a drive ("C:") or of any path on it.</summary>
    Public Sub New(ByVal strDrive As String)
        drive = New IO.DriveInfo(IO.Path.GetPathRoot(LocalPath(strDrive)))
    End Sub

    ''' <summary>WMI's Get: the values are read from the drive each time they are asked for.</summary>
    Public Sub [Get]()
    End Sub

    Default Public ReadOnly Property Item(ByVal strName As String) As Object
        Get
            Select Case strName
                Case "FreeSpace"
                    Return CULng(drive.AvailableFreeSpace)
                Case "DriveType"
                    Select Case drive.DriveType
                        Case IO.DriveType.Removable : Return 2UI
                        Case IO.DriveType.Network : Return 4UI
                        Case IO.DriveType.CDRom : Return 5UI
                        Case IO.DriveType.Ram : Return 6UI
                        Case Else : Return 3UI
                    End Select
            End Select
            Throw New ArgumentException("win32_logicaldisk has no value " & strName & " here.", NameOf(strName))
        End Get
    End Property
End Class
