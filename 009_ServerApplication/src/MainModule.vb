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

    ''' <summary>The account a Windows service runs as (its ObjectName); LocalSystem when none is recorded.</summary>
    Public Function getServiceLogon(ByVal strServiceName As String) As String
        Try
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & strServiceName, False)
            If key IsNot Nothing AndAlso CStr(key.GetValue("ObjectName", "")) <> "" Then Return CStr(key.GetValue("ObjectName"))
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
        Return "LocalSystem"
    End Function

    ''' <summary>
    ''' Stops the file server and the indexer so nothing holds the database (before a repair or a
    ''' restore); blnAsk asks first. A service that can't be reached is logged and left.
    ''' </summary>
    Public Sub Stop_Service(ByVal blnAsk As Boolean)
        If blnAsk AndAlso MessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        RestoreOptimization_StopService()
    End Sub

    ''' <summary>
    ''' A path the code builds with "\" as it is written on this system, for the database server,
    ''' which takes paths as given (the program's own file calls map them themselves).
    ''' </summary>
    Public Function LocalPath(ByVal strPath As String) As String
        Return strPath.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

End Module
