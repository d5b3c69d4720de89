''' <summary>Settings shared by the workflow controls.</summary>
Public Module mainmodule

    ''' <summary>The program hosting a workflow control: the desktop client or the server manager.</summary>
    Public Enum UseAt
        Melranex = 0
        Server = 1
    End Enum

End Module
