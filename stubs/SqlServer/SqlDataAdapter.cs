// Stand-in for System.Data.SqlClient.SqlDataAdapter: fills DataSets and DataTables from a SQL
// Server command, here through Firebird's adapter on the command's Firebird form; bit columns
// come back as Boolean, as SQL Server gives them.
using System.Data;
using FirebirdSql.Data.FirebirdClient;

namespace SqlServerStandIn
{
    public class SqlDataAdapter
    {
        readonly SqlCommand command;

        public SqlDataAdapter(SqlCommand selectCommand) { command = selectCommand; }

        public int Fill(DataSet ds) { return Fill(ds, "Table"); }

        public int Fill(DataSet ds, string srcTable)
        {
            FbCommand c = command.Prepared();
            bool[] bits = BitColumns.Find(c);
            int count;
            using (var a = new FbDataAdapter(c)) count = a.Fill(ds, srcTable);
            if (ds.Tables.Contains(srcTable)) BitColumns.Apply(ds.Tables[srcTable], bits, 0);
            return count;
        }

        public int Fill(DataTable dt)
        {
            FbCommand c = command.Prepared();
            bool[] bits = BitColumns.Find(c);
            int count;
            using (var a = new FbDataAdapter(c)) count = a.Fill(dt);
            BitColumns.Apply(dt, bits, 0);
            return count;
        }

        public DataTable[] FillSchema(DataSet ds, SchemaType schemaType, string srcTable)
        {
            FbCommand c = command.Prepared();
            bool[] bits = BitColumns.Find(c);
            DataTable[] tables;
            using (var a = new FbDataAdapter(c)) tables = a.FillSchema(ds, schemaType, srcTable);
            BitColumns.Apply(ds.Tables[srcTable], bits, 0);
            return tables;
        }
    }
}
