''' <summary>Settings shared by the AI service log.</summary>
Public Module mainModule

    ''' <summary>The program hosting the log: the desktop client or the server manager.</summary>
    Public Enum UseAt
        Client = 0
        Server = 1
    End Enum

End Module
