// Stand-in for SMO's Microsoft.SqlServer.Management.Smo.Server: an instance reached through a server connection;
// KillAllProcesses ends every other session on a database (the attachments listed in the Firebird monitoring table).
using FirebirdSql.Data.FirebirdClient;
using Microsoft.SqlServer.Management.Common;

namespace Microsoft.SqlServer.Management.Smo
{
    public class Server
    {
        public Server(ServerConnection serverConnection)
        {
            ConnectionContext = serverConnection;
            Databases = new DatabaseCollection(this);
        }

        public ServerConnection ConnectionContext { get; }
        public DatabaseCollection Databases { get; }

        public void KillAllProcesses(string databaseName)
        {
            using (FbConnection connection = ConnectionContext.Open(databaseName))
            using (var command = new FbCommand("DELETE FROM MON$ATTACHMENTS WHERE MON$ATTACHMENT_ID <> CURRENT_CONNECTION", connection))
                command.ExecuteNonQuery();
        }
    }
}
