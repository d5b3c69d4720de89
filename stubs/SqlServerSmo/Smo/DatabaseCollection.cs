// Stand-in for SMO's Microsoft.SqlServer.Management.Smo.DatabaseCollection: the instance's databases looked up by
// name; a name the server can't open gives null.
using System;
using FirebirdSql.Data.FirebirdClient;

namespace Microsoft.SqlServer.Management.Smo
{
    public class DatabaseCollection
    {
        private readonly Server server;

        internal DatabaseCollection(Server server)
        {
            this.server = server;
        }

        public Database this[string name]
        {
            get
            {
                try
                {
                    using (FbConnection connection = server.ConnectionContext.Open(name)) { }
                    return new Database(server, name);
                }
                catch (FbException)
                {
                    return null;
                }
            }
        }
    }
}
