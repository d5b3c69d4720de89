// Stand-in for SMO's Microsoft.SqlServer.Management.Smo.Database: a database of the instance, by name.
namespace Microsoft.SqlServer.Management.Smo
{
    public class Database
    {
        internal Database(Server parent, string name)
        {
            Parent = parent;
            Name = name;
        }

        public Server Parent { get; }
        public string Name { get; }
    }
}
