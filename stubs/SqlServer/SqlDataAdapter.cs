// Stand-in for System.Data.SqlClient.SqlDataAdapter: fills DataSets and DataTables from a SQL
// Server command, here through Firebird's adapter on the command's Firebird form; bit columns
// come back as Boolean, as SQL Server gives them. A stored procedure's further result sets are
// the procedures NAME$2, NAME$3 ... (see SqlCommand.NextResult), filled as Table1, Table2 ...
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
            // A procedure's further result sets (NAME$2, NAME$3 ...) fill srcTable1, srcTable2 ...
            for (int n = 2; ; n++)
            {
                SqlCommand next = command.NextResult(n);
                if (next == null) break;
                using (next) new SqlDataAdapter(next).Fill(ds, srcTable + (n - 1));
            }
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
