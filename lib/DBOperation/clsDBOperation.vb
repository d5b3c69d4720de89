''' <summary>
''' The suite's database class on Firebird: one connection (fbcon), the command last used for a
''' reader (fbCmd, which callers dispose once they have closed the reader), an optional
''' transaction that every call joins while it is open, and the query and stored-procedure calls
''' the programs make. clsSQLDBOperation inherits it, so one variable of this type holds either.
''' Errors of a query are thrown to the caller; a failed connect is kept in firebirdException and
''' shows as blnConOpen = False.
''' </summary>
Public Class clsDBOperation
    Implements IDisposable

    Public fbcon As FbConnection
    Public fbCmd As FbCommand
    ''' <summary>The SQL Server connection and last command of a clsSQLDBOperation (Nothing here).</summary>
    Public sqlcon As SqlServerStandIn.SqlConnection
    Public sqlcmd As SqlServerStandIn.SqlCommand
    ''' <summary>Why the last connect failed, or Nothing.</summary>
    Public firebirdException As Exception

    Protected fbTran As FbTransaction

    ''' <summary>Connects at once. The string is Firebird's: Server=host;Database=path or alias;User=..;Password=..</summary>
    Public Sub New(ByVal connectionString As String)
        Dim builder As New FbConnectionStringBuilder(connectionString)
        If Not connectionString.ToLowerInvariant().Contains("charset") Then builder.Charset = "UTF8"
        fbcon = New FbConnection(builder.ToString())
        fbCmd = New FbCommand()
        OpenConnection()
    End Sub

    Protected Sub New()
        fbCmd = New FbCommand()
    End Sub

    Public ReadOnly Property blnConOpen() As Boolean
        Get
            Return fbcon IsNot Nothing AndAlso fbcon.State = ConnectionState.Open
        End Get
    End Property

    Public ReadOnly Property blnTran() As Boolean
        Get
            Return fbTran IsNot Nothing
        End Get
    End Property

    Public Sub OpenConnection()
        Try
            If fbcon.State <> ConnectionState.Open Then fbcon.Open()
            firebirdException = Nothing
        Catch ex As Exception
            firebirdException = ex
        End Try
    End Sub

    Public Sub closeConnection()
        If fbcon IsNot Nothing Then fbcon.Close()
    End Sub

    Public Overridable Sub BeginTran()
        OpenConnection()
        fbTran = fbcon.BeginTransaction(IsolationLevel.ReadCommitted)
    End Sub

    Public Overridable Sub CommitTran()
        fbTran.Commit()
        fbTran.Dispose()
        fbTran = Nothing
    End Sub

    Public Overridable Sub RollbackTran()
        fbTran.Rollback()
        fbTran.Dispose()
        fbTran = Nothing
    End Sub

    ''' <summary>Lets go of the last command and what it held, and collects the freed memory.</summary>
    Public Sub MemoryRefresh()
        fbCmd.Dispose()
        If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If fbTran IsNot Nothing Then RollbackTran()
        fbCmd.Dispose()
        If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
        If fbcon IsNot Nothing Then fbcon.Dispose()
    End Sub

    ' ---- queries -----------------------------------------------------------------------------

    ''' <summary>The first column of the first row. No row or NULL gives "-1", or Nothing when blnNothing is set.</summary>
    Public Function cmdExecuteScalar(ByVal strSql As String, Optional ByVal blnNothing As Boolean = False) As Object
        Dim value As Object
        Using cmd As FbCommand = TextCommand(strSql, Nothing, Nothing, Nothing, Nothing)
            value = Scalar(cmd)
        End Using
        If value Is Nothing OrElse value Is DBNull.Value Then
            If blnNothing Then Return Nothing
            Return "-1"
        End If
        Return value
    End Function

    ''' <summary>The first column of the first row of a statement whose @names the names/values bind (see the other overload).</summary>
    Public Function cmdExecuteScalar(ByVal strSql As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, Optional ByVal blnNothing As Boolean = False) As Object
        Dim value As Object
        Using cmd As FbCommand = TextCommand(strSql, arrParam, arrValue, Nothing, Nothing)
            value = Scalar(cmd)
        End Using
        If value Is Nothing OrElse value Is DBNull.Value Then
            If blnNothing Then Return Nothing
            Return "-1"
        End If
        Return value
    End Function

    ''' <summary>The rows of a statement whose @names the names/values bind.</summary>
    Public Function cmdDataTable(ByVal strSql As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList) As DataTable
        Dim dt As New DataTable
        Fill(TextCommand(strSql, arrParam, arrValue, Nothing, Nothing), Nothing, Nothing, dt, False)
        Return dt
    End Function

    ''' <summary>Runs the statement; names/values bind its @names, types (SqlDbType) and sizes describe them.</summary>
    Public Function cmdExecuteNonQuery(ByVal strSql As String, Optional ByVal arrParam As ArrayList = Nothing, Optional ByVal arrValue As ArrayList = Nothing, Optional ByVal arrType As ArrayList = Nothing, Optional ByVal arrSize As ArrayList = Nothing) As Integer
        Using cmd As FbCommand = TextCommand(strSql, arrParam, arrValue, arrType, arrSize)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function cmdDataset(ByVal strSql As String) As DataSet
        Return cmdDataset(strSql, Nothing, Nothing)
    End Function

    ''' <summary>Fills the table of that name in ds (a new DataSet when ds is Nothing).</summary>
    Public Function cmdDataset(ByVal strSql As String, ByRef ds As DataSet, ByVal strTable As String) As DataSet
        If ds Is Nothing Then ds = New DataSet
        Fill(TextCommand(strSql, Nothing, Nothing, Nothing, Nothing), ds, strTable, Nothing, False)
        Return ds
    End Function

    Public Function cmdDataTable(ByVal strSql As String) As DataTable
        Dim dt As New DataTable
        Fill(TextCommand(strSql, Nothing, Nothing, Nothing, Nothing), Nothing, Nothing, dt, False)
        Return dt
    End Function

    ''' <summary>An open reader; its command stays in fbCmd for the caller to dispose.</summary>
    Public Function cmdExecuteReader(ByVal strSql As String) As FbDataReader
        fbCmd = TextCommand(strSql, Nothing, Nothing, Nothing, Nothing)
        Return fbCmd.ExecuteReader()
    End Function

    ''' <summary>Adds to ds the columns (types, lengths, keys) of the query's result, as table strTable.</summary>
    Public Function cmdSchema(ByVal strSql As String, ByRef ds As DataSet, ByVal strTable As String) As DataSet
        If ds Is Nothing Then ds = New DataSet
        Fill(TextCommand(strSql, Nothing, Nothing, Nothing, Nothing), ds, strTable, Nothing, True)
        Return ds
    End Function

    ' ---- stored procedures -------------------------------------------------------------------
    ' names/values: the parameters; directions: ParameterDirection per parameter (1 input,
    ' 2 output, 3 input-output; Nothing = all input); types: SqlDbType per parameter; sizes.

    Public Function storeProcedureNonQuery(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList) As Integer
        Return storeProcedureNonQuery(strProcName, arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>Runs the procedure; the values of its output parameters are added to arrReturn in order.</summary>
    Public Function storeProcedureNonQuery(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList, ByRef arrReturn As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As Integer
        If arrReturn Is Nothing Then arrReturn = New ArrayList
        Return ExecuteProcedure(strProcName, arrParam, arrValue, arrDirection, arrReturn, arrType, arrSize)
    End Function

    ''' <summary>The first column of the procedure's first row (Nothing when there is none).</summary>
    Public Function storeProcedureScalar(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList, ByVal arrReturn As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As Object
        Using cmd As FbCommand = ProcedureCommand(strProcName, arrParam, arrValue, arrDirection, arrType, arrSize)
            Return Scalar(cmd)
        End Using
    End Function

    Public Function storeProcedureDataset(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, Optional ByVal strTable As String = Nothing, Optional ByVal arrDirection As ArrayList = Nothing, Optional ByVal arrType As ArrayList = Nothing, Optional ByVal arrSize As ArrayList = Nothing) As DataSet
        Dim ds As New DataSet
        FillProcedure(ds, strTable, strProcName, arrParam, arrValue, arrDirection, arrType, arrSize)
        Return ds
    End Function

    ''' <summary>Fills the table of that name in ds (a new DataSet when ds is Nothing).</summary>
    Public Function storeProcedureDataset(ByVal strProcName As String, ByRef ds As DataSet, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal strTable As String, Optional ByVal arrDirection As ArrayList = Nothing) As DataSet
        If ds Is Nothing Then ds = New DataSet
        FillProcedure(ds, strTable, strProcName, arrParam, arrValue, arrDirection, Nothing, Nothing)
        Return ds
    End Function

    Public Function storeProcedureDataTable(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, Optional ByVal arrDirection As ArrayList = Nothing) As DataTable
        Dim dt As New DataTable
        Return storeProcedureDataTable(strProcName, dt, arrParam, arrValue, arrDirection)
    End Function

    ''' <summary>Fills dt (a new DataTable when dt is Nothing) with the procedure's rows.</summary>
    Public Function storeProcedureDataTable(ByVal strProcName As String, ByRef dt As DataTable, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList) As DataTable
        If dt Is Nothing Then dt = New DataTable
        Fill(ProcedureCommand(strProcName, arrParam, arrValue, arrDirection, Nothing, Nothing), Nothing, Nothing, dt, False)
        Return dt
    End Function

    ''' <summary>An open reader on the procedure's rows; its command stays in fbCmd.</summary>
    Public Function storeProcedureReader(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList) As FbDataReader
        fbCmd = ProcedureCommand(strProcName, arrParam, arrValue, Nothing, Nothing, Nothing)
        Return fbCmd.ExecuteReader()
    End Function

    Private Sub FillProcedure(ByVal ds As DataSet, ByVal strTable As String, ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList)
        Fill(ProcedureCommand(strProcName, arrParam, arrValue, arrDirection, arrType, arrSize), ds, strTable, Nothing, False)
    End Sub

    ' ---- how a call reaches the database (clsSQLDBOperation goes through the SQL Server stand-in) ----

    Protected Overridable Function Scalar(ByVal cmd As FbCommand) As Object
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>Fills dt, or the table strTable of ds ("Table" when not named); only its columns when blnSchema.</summary>
    Protected Overridable Sub Fill(ByVal cmd As FbCommand, ByVal ds As DataSet, ByVal strTable As String, ByVal dt As DataTable, ByVal blnSchema As Boolean)
        Using adapter As New FbDataAdapter(cmd)
            If dt IsNot Nothing Then
                adapter.Fill(dt)
            ElseIf blnSchema Then
                adapter.FillSchema(ds, SchemaType.Source, strTable)
            Else
                adapter.Fill(ds, If(String.IsNullOrEmpty(strTable), "Table", strTable))
            End If
        End Using
    End Sub

    ''' <summary>A Firebird command for the text, joined to the open transaction; @names bound from the lists.</summary>
    Protected Overridable Function TextCommand(ByVal strSql As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As FbCommand
        OpenConnection()
        Dim cmd As New FbCommand(strSql, fbcon, fbTran)
        If arrParam IsNot Nothing Then
            For i As Integer = 0 To arrParam.Count - 1
                cmd.Parameters.Add(New FbParameter("@" & CStr(arrParam(i)).TrimStart("@"c), If(arrValue(i), DBNull.Value)))
            Next
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' A Firebird call of the procedure: its input values in the order given (Firebird binds them
    ''' by position), read with SELECT * FROM when the procedure is selectable, else with EXECUTE
    ''' PROCEDURE.
    ''' </summary>
    Protected Overridable Function ProcedureCommand(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As FbCommand
        OpenConnection()
        Dim cmd As New FbCommand("", fbcon, fbTran)
        Dim markers As New List(Of String)
        If arrParam IsNot Nothing Then
            For i As Integer = 0 To arrParam.Count - 1
                If arrDirection IsNot Nothing AndAlso CInt(arrDirection(i)) = ParameterDirection.Output Then Continue For
                Dim marker As String = "@P" & markers.Count
                markers.Add(marker)
                cmd.Parameters.Add(New FbParameter(marker, If(arrValue(i), DBNull.Value)))
            Next
        End If
        Dim selectable As Object
        Using meta As New FbCommand("SELECT RDB$PROCEDURE_TYPE FROM RDB$PROCEDURES WHERE RDB$PROCEDURE_NAME = @N", fbcon, fbTran)
            meta.Parameters.Add("@N", strProcName.ToUpperInvariant())
            selectable = meta.ExecuteScalar()
        End Using
        Dim strCall As String = strProcName & If(markers.Count > 0, "(" & String.Join(", ", markers) & ")", "")
        cmd.CommandText = If(selectable IsNot Nothing AndAlso selectable IsNot DBNull.Value AndAlso CInt(selectable) = 1, "SELECT * FROM ", "EXECUTE PROCEDURE ") & strCall
        Return cmd
    End Function

    ''' <summary>Runs the procedure to its end; its output columns of the first row go to arrReturn, one per output parameter.</summary>
    Protected Overridable Function ExecuteProcedure(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList, ByVal arrReturn As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As Integer
        Using cmd As FbCommand = ProcedureCommand(strProcName, arrParam, arrValue, arrDirection, arrType, arrSize)
            Using reader As FbDataReader = cmd.ExecuteReader()
                Dim row As Boolean = reader.Read()
                Dim column As Integer = 0
                If arrDirection IsNot Nothing Then
                    For i As Integer = 0 To arrDirection.Count - 1
                        If CInt(arrDirection(i)) = ParameterDirection.Input Then Continue For
                        arrReturn.Add(If(row AndAlso column < reader.FieldCount, reader.GetValue(column), DBNull.Value))
                        column += 1
                    Next
                End If
                While row AndAlso reader.Read()
                End While
                Return reader.RecordsAffected
            End Using
        End Using
    End Function

End Class
