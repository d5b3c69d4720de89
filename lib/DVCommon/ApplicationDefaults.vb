Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' The settings a module of the server manager falls back on when its values under the server
''' key are missing or empty (a fresh install leaves them empty).
''' </summary>
Partial Public Module ModMain

    ''' <summary>The parts of the server manager whose settings have defaults.</summary>
    Public Enum Modules
        backup
    End Enum

    ''' <summary>
    ''' Writes the module's default values under HKLM\Software\Melranex\DVSB\Server (made when
    ''' missing), leaving the values already set. Backup: the backup and scheduled-backup folders
    ''' (a "Melranex Backup" folder in the documents folder, made here) and the scheduled backup's
    ''' file name.
    ''' </summary>
    Public Sub ApplicationDefaultSettings(ByVal moduleName As Modules)
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        Select Case moduleName
            Case Modules.backup
                Dim strFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Melranex Backup")
                Directory.CreateDirectory(strFolder)
                For Each pair As String() In New String()() {New String() {"BackupLocation", strFolder}, New String() {"schBackupLocation", strFolder},
                                                             New String() {"schBackupFileName", "Melranex Backup"}, New String() {"RestoreLocation", ""}}
                    If CStr(key.GetValue(pair(0), "")) = "" Then key.SetValue(pair(0), pair(1))
                Next
        End Select
        key.Close()
    End Sub

End Module
