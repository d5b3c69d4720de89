// After each test the Firebird client's idle pooled connections are closed, so that none is left for the pool's
// cleanup timer to prune while the runner unloads the test assembly: under Mono that timer, aborted while it waits
// for the pool being closed, ends the whole run with an unhandled exception.
using System;
using System.Reflection;

[assembly: FirebirdPoolsClearedAfterEachTest]

[AttributeUsage(AttributeTargets.Assembly)]
internal sealed class FirebirdPoolsClearedAfterEachTest : Xunit.Sdk.BeforeAfterTestAttribute
{
    public override void After(MethodInfo methodUnderTest)
    {
        foreach (Assembly asm in AppDomain.CurrentDomain.GetAssemblies())
        {
            Type connection = asm.GetType("FirebirdSql.Data.FirebirdClient.FbConnection");
            if (connection != null) connection.GetMethod("ClearAllPools").Invoke(null, null);
        }
    }
}
