' After each test the Firebird client's idle pooled connections are closed, so that none is left for the pool's
' cleanup timer to prune while the runner unloads the test assembly: under Mono that timer, aborted while it waits
' for the pool being closed, ends the whole run with an unhandled exception.
<Assembly: FirebirdPoolsClearedAfterEachTest>

<AttributeUsage(AttributeTargets.Assembly)>
Friend NotInheritable Class FirebirdPoolsClearedAfterEachTest
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        For Each asm As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
            Dim connection As Type = asm.GetType("FirebirdSql.Data.FirebirdClient.FbConnection")
            If connection IsNot Nothing Then connection.GetMethod("ClearAllPools").Invoke(Nothing, Nothing)
        Next
    End Sub
End Class
