// Stand-in for System.Data.SqlClient.SqlTransaction: a transaction on the SQL Server connection,
// carried by a Firebird transaction on the database that stands in for it.
using System;
using FirebirdSql.Data.FirebirdClient;

namespace SqlServerStandIn
{
    public class SqlTransaction : IDisposable
    {
        /// <summary>The Firebird transaction that carries the work.</summary>
        public FbTransaction Firebird { get; private set; }

        internal SqlTransaction(FbTransaction transaction) { Firebird = transaction; }

        public void Commit() { Firebird.Commit(); }

        public void Rollback() { Firebird.Rollback(); }

        public void Dispose() { Firebird.Dispose(); }
    }
}
