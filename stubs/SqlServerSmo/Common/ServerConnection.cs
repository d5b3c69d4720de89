// Stand-in for SMO's Microsoft.SqlServer.Management.Common.ServerConnection: an instance name and a SQL login. The
// instance is the local Firebird server (see stubs/SqlServer), the login a Firebird user.
using FirebirdSql.Data.FirebirdClient;

namespace Microsoft.SqlServer.Management.Common
{
    public class ServerConnection
    {
        public ServerConnection(string serverInstance, string userName, string password)
        {
            ServerInstance = serverInstance;
            Login = userName;
            Password = password;
        }

        public string ServerInstance { get; set; }
        public string Login { get; set; }
        public string Password { get; set; }

        /// <summary>A Firebird connection to one database of the instance.</summary>
        internal FbConnection Open(string database)
        {
            var connection = new FbConnection(SqlServerStandIn.SqlConnection.ToFirebird(
                "Data Source=" + ServerInstance + ";Initial Catalog=" + database + ";User ID=" + Login + ";Password=" + Password));
            connection.Open();
            return connection;
        }
    }
}
