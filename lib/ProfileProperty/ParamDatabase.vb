''' <summary>
''' DBOperation's SQL Server class with parameterised reads, which the controls need to read by
''' the ids and values they are given (@NAME in the text, one name/value pair per parameter).
''' </summary>
Friend Class ParamDatabase
    Inherits DBOperation.clsSQLDBOperation

    Friend Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    Private Shared Sub SplitArgs(ByVal args() As Object, ByRef names As ArrayList, ByRef values As ArrayList)
        names = New ArrayList : values = New ArrayList
        For i As Integer = 0 To args.Length - 2 Step 2
            names.Add(CStr(args(i)).TrimStart("@"c))
            values.Add(If(args(i + 1) Is Nothing, DBNull.Value, args(i + 1)))
        Next
    End Sub

    ''' <summary>The rows of a SELECT; args are name, value, name, value ...</summary>
    Friend Function Table(ByVal strSql As String, ByVal ParamArray args() As Object) As DataTable
        Dim names As ArrayList = Nothing, values As ArrayList = Nothing
        SplitArgs(args, names, values)
        Dim dt As New DataTable
        Fill(TextCommand(strSql, names, values, Nothing, Nothing), Nothing, Nothing, dt, False)
        Return dt
    End Function

    ''' <summary>The first column of the first row, or Nothing when there is none or it is NULL.</summary>
    Friend Function Value(ByVal strSql As String, ByVal ParamArray args() As Object) As Object
        Dim dt As DataTable = Table(strSql, args)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

    ''' <summary>Runs an INSERT, UPDATE or DELETE; args are name, value, name, value ...</summary>
    Friend Function Execute(ByVal strSql As String, ByVal ParamArray args() As Object) As Integer
        Dim names As ArrayList = Nothing, values As ArrayList = Nothing
        SplitArgs(args, names, values)
        Return cmdExecuteNonQuery(strSql, names, values)
    End Function

End Class
