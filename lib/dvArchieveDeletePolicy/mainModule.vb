''' <summary>Settings shared by the archive and delete policy control.</summary>
Public Module mainModule

    ''' <summary>The program hosting the control: the desktop client (policies read only) or the server manager.</summary>
    Public Enum UseAt
        Client = 0
        Server = 1
    End Enum

End Module
