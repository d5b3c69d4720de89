''' <summary>Where the user controls are used, and the kinds of user.</summary>
Public Module DVUserModule

    ''' <summary>The program a user control is hosted by.</summary>
    Public Enum UseAt
        Client = 0
        Server = 1
        DVStandalone = 2
        General_Settings = 3
        [Single] = 4
    End Enum

    ''' <summary>Named users (USERTYPE 0) and concurrent users (USERTYPE 1).</summary>
    Public Enum UserType
        NormalUser = 0
        ConcurrentUser = 1
    End Enum

    ''' <summary>The program the server manager's user pages were last opened for.</summary>
    Public _controlUseAt As UseAt = UseAt.Client

End Module
