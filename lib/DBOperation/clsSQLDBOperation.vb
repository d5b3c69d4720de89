''' <summary>
''' The suite's database class for SQL Server. It takes a SQL Server connection string (Data
''' Source, Initial Catalog, User ID, Password) and T-SQL, and goes through the SQL Server
''' stand-in (stubs/SqlServer), which opens the same Firebird database and adapts the T-SQL;
''' stored procedures take their parameters by name, typed by the SqlDbType lists the callers pass.
''' sqlcon is the connection and sqlcmd the last command; fbcon/fbCmd are the Firebird ones under them.
''' </summary>
Public Class clsSQLDBOperation
    Inherits clsDBOperation

    Private sqlTran As SqlServerStandIn.SqlTransaction

    Public Sub New(ByVal connectionString As String)
        MyBase.New()
        sqlcon = New SqlServerStandIn.SqlConnection(connectionString)
        fbcon = sqlcon.Firebird
        sqlcmd = New SqlServerStandIn.SqlCommand("", sqlcon)
        OpenConnection()
    End Sub

    Public Overrides Sub BeginTran()
        OpenConnection()
        sqlTran = sqlcon.BeginTransaction()
        fbTran = sqlTran.Firebird
    End Sub

    Public Overrides Sub CommitTran()
        MyBase.CommitTran()
        sqlTran = Nothing
    End Sub

    Public Overrides Sub RollbackTran()
        MyBase.RollbackTran()
        sqlTran = Nothing
    End Sub

    Protected Overrides Function TextCommand(ByVal strSql As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As FbCommand
        OpenConnection()
        sqlcmd = New SqlServerStandIn.SqlCommand(strSql, sqlcon)
        sqlcmd.Transaction = sqlTran
        AddParameters(arrParam, arrValue, Nothing, arrType, arrSize)
        Return sqlcmd.ToFirebird()
    End Function

    Protected Overrides Function ProcedureCommand(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As FbCommand
        OpenConnection()
        sqlcmd = New SqlServerStandIn.SqlCommand(strProcName, sqlcon)
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Transaction = sqlTran
        AddParameters(arrParam, arrValue, arrDirection, arrType, arrSize)
        Return sqlcmd.ToFirebird()
    End Function

    ''' <summary>SQL Server gives a bit as Boolean.</summary>
    Protected Overrides Function Scalar(ByVal cmd As FbCommand) As Object
        Return sqlcmd.ExecuteScalar()
    End Function

    Protected Overrides Function ExecuteProcedure(ByVal strProcName As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList, ByVal arrReturn As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As Integer
        ProcedureCommand(strProcName, arrParam, arrValue, arrDirection, arrType, arrSize)
        Dim count As Integer = sqlcmd.ExecuteNonQuery()
        For Each p As SqlServerStandIn.SqlParameter In sqlcmd.Parameters
            If p.Direction <> ParameterDirection.Input Then arrReturn.Add(p.Value)
        Next
        Return count
    End Function

    ''' <summary>Through the SQL Server adapter, so bit columns come back as Boolean.</summary>
    Protected Overrides Sub Fill(ByVal cmd As FbCommand, ByVal ds As DataSet, ByVal strTable As String, ByVal dt As DataTable, ByVal blnSchema As Boolean)
        Dim adapter As New SqlServerStandIn.SqlDataAdapter(sqlcmd)
        If dt IsNot Nothing Then
            adapter.Fill(dt)
        ElseIf blnSchema Then
            adapter.FillSchema(ds, SchemaType.Source, strTable)
        Else
            adapter.Fill(ds, If(String.IsNullOrEmpty(strTable), "Table", strTable))
        End If
    End Sub

    ''' <summary>Named parameters; a missing type is taken from the value.</summary>
    Private Sub AddParameters(ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrDirection As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList)
        If arrParam Is Nothing Then Return
        For i As Integer = 0 To arrParam.Count - 1
            Dim value As Object = If(arrValue(i), DBNull.Value)
            Dim p As SqlServerStandIn.SqlParameter
            If arrType IsNot Nothing Then
                p = sqlcmd.Parameters.Add("@" & CStr(arrParam(i)).TrimStart("@"c), CType(arrType(i), SqlDbType), If(arrSize IsNot Nothing, CInt(arrSize(i)), 0))
                p.Value = value
            Else
                p = sqlcmd.Parameters.AddWithValue("@" & CStr(arrParam(i)).TrimStart("@"c), value)
            End If
            If arrDirection IsNot Nothing Then p.Direction = CType(arrDirection(i), ParameterDirection)
        Next
    End Sub

End Class
