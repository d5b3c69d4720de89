// Stand-in for System.Data.SqlClient.SqlDataAdapter: fills DataSets and DataTables from a SQL
// Server command, here through Firebird's adapter on the command's Firebird form; bit columns
// come back as Boolean, as SQL Server gives them; a procedure's second and later result sets (Table1,
// Table2 ...) come from the procedures <name>_RS2, <name>_RS3 ... of the same parameters.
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
            string[] bits = BitColumns.Find(c);
            int count;
            using (var a = new FbDataAdapter(c)) count = a.Fill(ds, srcTable);
            if (ds.Tables.Contains(srcTable)) BitColumns.Apply(ds.Tables[srcTable], bits, 0);
            FillMoreResults(ds, srcTable);
            return count;
        }

        // A SQL Server procedure may give several result sets (Table, Table1, Table2 ...). A Firebird
        // procedure gives one, so the second and later ones come from procedures of the same
        // parameters named <name>_RS2, <name>_RS3 ...
        void FillMoreResults(DataSet ds, string srcTable)
        {
            if (!command.IsProcedure) return;
            string name = command.ProcedureName;
            for (int k = 2; ; k++)
            {
                string next = name + "_RS" + k;
                using (var meta = new FbCommand("SELECT COUNT(*) FROM RDB$PROCEDURES WHERE RDB$PROCEDURE_NAME = @N AND RDB$PACKAGE_NAME IS NULL", command.Connection.Firebird, command.Transaction == null ? null : command.Transaction.Firebird))
                {
                    meta.Parameters.Add("@N", next);
                    if (System.Convert.ToInt32(meta.ExecuteScalar()) == 0) return;
                }
                var more = new SqlCommand(next, command.Connection) { CommandType = CommandType.StoredProcedure, Transaction = command.Transaction };
                more.Parameters.AddRange(command.Parameters);
                FbCommand c = more.ToFirebird();
                string[] bits = BitColumns.Find(c);
                string table = srcTable + (k - 1);
                using (var a = new FbDataAdapter(c)) a.Fill(ds, table);
                if (ds.Tables.Contains(table)) BitColumns.Apply(ds.Tables[table], bits, 0);
            }
        }

        public int Fill(DataTable dt)
        {
            FbCommand c = command.Prepared();
            string[] bits = BitColumns.Find(c);
            int count;
            using (var a = new FbDataAdapter(c)) count = a.Fill(dt);
            BitColumns.Apply(dt, bits, 0);
            return count;
        }

        public DataTable[] FillSchema(DataSet ds, SchemaType schemaType, string srcTable)
        {
            FbCommand c = command.Prepared();
            string[] bits = BitColumns.Find(c);
            DataTable[] tables;
            using (var a = new FbDataAdapter(c)) tables = a.FillSchema(ds, schemaType, srcTable);
            BitColumns.Apply(ds.Tables[srcTable], bits, 0);
            return tables;
        }
    }
}
