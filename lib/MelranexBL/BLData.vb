Imports System.Collections

''' <summary>DBOperation's SQL Server class with a parameterised query, which the business layer
''' needs to read by values it is given.</summary>
Friend Class BLDatabase
    Inherits DBOperation.clsSQLDBOperation

    Friend Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    ''' <summary>The rows of a SELECT whose @names are bound from the lists.</summary>
    Friend Overloads Function cmdDataTable(ByVal strSql As String, ByVal arrParam As ArrayList, ByVal arrValue As ArrayList, ByVal arrType As ArrayList, ByVal arrSize As ArrayList) As DataTable
        Dim dt As New DataTable
        Fill(TextCommand(strSql, arrParam, arrValue, arrType, arrSize), Nothing, Nothing, dt, False)
        Return dt
    End Function
End Class

''' <summary>
''' The business layer's way to the database: every call opens DBOperation's SQL Server class on
''' <see cref="mainmodule.ConnectionString"/> and hands it the statement with its values as named
''' parameters (@NAME in the text, one name/value pair per parameter).
''' </summary>
Friend Module BLData

    Private Function Open() As BLDatabase
        Return New BLDatabase(ConnectionString)
    End Function

    Private Sub SplitArgs(ByVal args() As Object, ByRef names As ArrayList, ByRef values As ArrayList, ByRef types As ArrayList, ByRef sizes As ArrayList)
        names = New ArrayList : values = New ArrayList : types = New ArrayList : sizes = New ArrayList
        For i As Integer = 0 To args.Length - 2 Step 2
            Dim v As Object = args(i + 1)
            names.Add(CStr(args(i)).TrimStart("@"c))
            values.Add(If(v Is Nothing, DBNull.Value, v))
            types.Add(SqlTypeOf(v))
            sizes.Add(If(TypeOf v Is String, Math.Max(1, CStr(v).Length), 8))
        Next
    End Sub

    Private Function SqlTypeOf(ByVal v As Object) As SqlDbType
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Long Then Return SqlDbType.Int
        If TypeOf v Is Boolean Then Return SqlDbType.Bit
        If TypeOf v Is Date Then Return SqlDbType.DateTime
        If TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return SqlDbType.Float
        Return SqlDbType.NVarChar
    End Function

    ''' <summary>Runs an INSERT/UPDATE/DELETE; args are name, value, name, value ...</summary>
    Friend Function Execute(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Dim db As BLDatabase = Open()
        Try
            Dim n, v, t, s As ArrayList
            SplitArgs(args, n, v, t, s)
            Return db.cmdExecuteNonQuery(sql, n, v, t, s)
        Finally
            db.Dispose()
        End Try
    End Function

    ''' <summary>Runs a SELECT and returns its rows; args are name, value, name, value ...</summary>
    Friend Function Table(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Dim db As BLDatabase = Open()
        Try
            Dim n, v, t, s As ArrayList
            SplitArgs(args, n, v, t, s)
            Return db.cmdDataTable(sql, n, v, t, s)
        Finally
            db.Dispose()
        End Try
    End Function

    ''' <summary>The first column of the first row of a SELECT, or Nothing when there is no row or
    ''' the value is NULL.</summary>
    Friend Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Dim dt As DataTable = Table(sql, args)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

    ''' <summary>A column's value as a string, "" for NULL or a missing column.</summary>
    Friend Function Str(ByVal r As DataRow, ByVal col As String) As String
        If Not r.Table.Columns.Contains(col) OrElse IsDBNull(r(col)) Then Return ""
        Return Convert.ToString(r(col)).TrimEnd()
    End Function

    Friend Function Int(ByVal r As DataRow, ByVal col As String) As Integer
        If Not r.Table.Columns.Contains(col) OrElse IsDBNull(r(col)) Then Return 0
        Return Convert.ToInt32(r(col))
    End Function

    Friend Function Bool(ByVal r As DataRow, ByVal col As String) As Boolean
        If Not r.Table.Columns.Contains(col) OrElse IsDBNull(r(col)) Then Return False
        Dim v As Object = r(col)
        If TypeOf v Is String Then Return CStr(v).Trim() = "1" OrElse String.Equals(CStr(v).Trim(), "True", StringComparison.OrdinalIgnoreCase)
        Return Convert.ToBoolean(v)
    End Function

    Friend Function DateOf(ByVal r As DataRow, ByVal col As String) As Date?
        If Not r.Table.Columns.Contains(col) OrElse IsDBNull(r(col)) Then Return Nothing
        Return Convert.ToDateTime(r(col))
    End Function
End Module
