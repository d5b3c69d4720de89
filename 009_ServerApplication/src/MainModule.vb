''' <summary>
''' The server manager's module: the database and error flag its files name through MainModule
''' are the shared ones of DVCommon (one objDB for the whole program), and Message reads the shared
''' message table with this program's own texts.
''' </summary>
Public Module MainModule

    Public Property objDB As DBOperation.clsDBOperation
        Get
            Return DVCommon.ModMain.objDB
        End Get
        Set(ByVal value As DBOperation.clsDBOperation)
            DVCommon.ModMain.objDB = value
        End Set
    End Property

    Public Property Show_Error As Boolean
        Get
            Return DVCommon.ModMain.show_error
        End Get
        Set(ByVal value As Boolean)
            DVCommon.ModMain.show_error = value
        End Set
    End Property

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function Message(ByVal tag As String) As String
        Return DVCommon.ModMain.Message(tag)
    End Function

End Module
