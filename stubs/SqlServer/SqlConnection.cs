// Stand-in for System.Data.SqlClient.SqlConnection: a connection to a SQL Server instance.
// SQL Server can't be had here, so it opens the Firebird database that stands in for the
// instance's database: the server part of "Data Source" (before any \instance or ,port) is the
// Firebird host, "Initial Catalog" is the database (path or alias), "User ID"/"Password" are
// the Firebird login.
using System;
using System.Data;
using System.Data.Common;
using FirebirdSql.Data.FirebirdClient;

namespace SqlServerStandIn
{
    public class SqlConnection : IDisposable
    {
        /// <summary>The Firebird connection that carries the work.</summary>
        public FbConnection Firebird { get; private set; }

        public SqlConnection(string connectionString)
        {
            Firebird = new FbConnection(ToFirebird(connectionString));
        }

        public ConnectionState State { get { return Firebird.State; } }

        public void Open() { Firebird.Open(); }

        public void Close() { Firebird.Close(); }

        /// <summary>Read committed, and a statement waits for rows another transaction holds, as on SQL Server.</summary>
        public SqlTransaction BeginTransaction()
        {
            return new SqlTransaction(Firebird.BeginTransaction(IsolationLevel.ReadCommitted));
        }

        public void Dispose() { Firebird.Dispose(); }

        /// <summary>Turns a SQL Server connection string into a Firebird one.</summary>
        public static string ToFirebird(string connectionString)
        {
            var sql = new DbConnectionStringBuilder { ConnectionString = connectionString };
            var fb = new FbConnectionStringBuilder { Charset = "UTF8" };
            foreach (string key in sql.Keys)
            {
                string value = Convert.ToString(sql[key]);
                switch (key.Replace(" ", "").ToLowerInvariant())
                {
                    case "datasource": case "server": case "address": case "addr":
                        string host = value.Split('\\', ',')[0].Trim();
                        if (host.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase)) host = host.Substring(4);
                        if (host == "." || host == "" || host.Equals("(local)", StringComparison.OrdinalIgnoreCase)) host = "localhost";
                        fb.DataSource = host;
                        break;
                    case "initialcatalog": case "database":
                        fb.Database = value;
                        break;
                    case "userid": case "uid": case "user":
                        fb.UserID = value;
                        break;
                    case "password": case "pwd":
                        fb.Password = value;
                        break;
                    case "maxpoolsize":
                        fb.MaxPoolSize = int.Parse(value);
                        break;
                    case "connecttimeout": case "connectiontimeout": case "timeout":
                        int seconds;
                        if (int.TryParse(value, out seconds) && seconds > 0) fb.ConnectionTimeout = seconds;
                        break;
                }
            }
            return fb.ToString();
        }
    }
}
