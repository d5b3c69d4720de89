// Stand-in for System.Data.SqlClient.SqlCommand: a T-SQL statement or a stored-procedure call
// on the SQL Server connection. It runs on the Firebird database that stands in for SQL Server:
// T-SQL text is adapted (TSql.Adapt) and its @names bound; a stored procedure takes its
// parameters by name, as SQL Server does, and they are put in the order the Firebird procedure
// declares them (missing ones as NULL, or left to their default at the end of the list); a
// selectable procedure is read with SELECT * FROM, an executable one with EXECUTE PROCEDURE, and
// the Output/InputOutput parameters (whose values go in as well, as T-SQL's OUTPUT parameters are
// input and output alike) take the procedure's output columns of the same name (or,
// failing a name, the next output column in order). A procedure whose rows take another shape for
// each kind its first argument names is the Firebird procedure <name>_<kind>; an output declared
// as an input's name with a trailing "_" comes back under the input's name.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text.RegularExpressions;
using FirebirdSql.Data.FirebirdClient;

namespace SqlServerStandIn
{
    public class SqlCommand : IDisposable
    {
        public string CommandText { get; set; }
        public CommandType CommandType { get; set; }
        public SqlConnection Connection { get; set; }
        public SqlTransaction Transaction { get; set; }
        public SqlParameterCollection Parameters { get; private set; }

        FbCommand firebird;
        bool procedure;

        public SqlCommand(string cmdText, SqlConnection connection)
        {
            CommandText = cmdText;
            Connection = connection;
            CommandType = CommandType.Text;
            Parameters = new SqlParameterCollection();
        }

        static readonly Regex BareName = new Regex(@"^\s*((\[?dbo\]?)\.)?\[?[A-Za-z_][A-Za-z0-9_$#]*\]?\s*;?\s*$", RegexOptions.IgnoreCase);

        /// <summary>The Firebird command that runs this command.</summary>
        public FbCommand ToFirebird()
        {
            if (firebird != null) firebird.Dispose();
            firebird = new FbCommand { Connection = Connection.Firebird, Transaction = Transaction == null ? null : Transaction.Firebird };
            // SQL Server runs a batch that is only a procedure name as a call of that procedure.
            procedure = CommandType == CommandType.StoredProcedure || BareName.IsMatch(CommandText);
            if (procedure) BindProcedure(firebird);
            else BindText(firebird);
            return firebird;
        }

        public FbDataReader ExecuteReader() { return ToFirebird().ExecuteReader(); }

        /// <summary>The first column of the first row (a bit as Boolean), or null when there is no row.</summary>
        public object ExecuteScalar()
        {
            FbCommand c = ToFirebird();
            using (FbDataReader r = c.ExecuteReader())
            {
                if (!r.Read()) return null;
                object value = r.GetValue(0);
                return BitColumns.Find(c, r.GetSchemaTable())[0] != null ? BitColumns.ToBoolean(value) : value;
            }
        }

        /// <summary>Whether the command calls a stored procedure, and the procedure's name as Firebird keeps it.</summary>
        internal bool IsProcedure => CommandType == CommandType.StoredProcedure || BareName.IsMatch(CommandText);
        internal string ProcedureName => Regex.Replace(CommandText.Trim().TrimEnd(';').Trim(), @"^(\[?dbo\]?)\.", "", RegexOptions.IgnoreCase).Trim('[', ']').ToUpperInvariant();

        /// <summary>The Firebird command last made for this command, made now if there is none.</summary>
        internal FbCommand Prepared() { return firebird ?? ToFirebird(); }

        public int ExecuteNonQuery()
        {
            FbCommand c = ToFirebird();
            if (!procedure) return c.ExecuteNonQuery();
            using (FbDataReader r = c.ExecuteReader())
            {
                bool row = r.Read();
                SetOutputs(r, row);
                while (row && r.Read()) { }
                return r.RecordsAffected;
            }
        }

        public void Dispose()
        {
            if (firebird != null) firebird.Dispose();
        }

        void BindText(FbCommand c)
        {
            c.CommandText = TSql.Adapt(CommandText);
            var seen = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            foreach (Match m in Regex.Matches(c.CommandText, @"(?<![\w@])@([A-Za-z_][A-Za-z0-9_$#]*)"))
            {
                SqlParameter p = Parameters.Find(m.Groups[1].Value);
                if (p != null && seen.Add(m.Groups[1].Value)) c.Parameters.Add(p.ToFirebird("@" + m.Groups[1].Value));
            }
        }

        class ProcedureParameter { public string Name; public bool Output; public bool HasDefault; public bool Text; }

        void BindProcedure(FbCommand c)
        {
            string name = CommandText.Trim().TrimEnd(';').Trim();
            name = Regex.Replace(name, @"^(\[?dbo\]?)\.", "", RegexOptions.IgnoreCase).Trim('[', ']').ToUpperInvariant();

            int type = 0;
            var declared = new List<ProcedureParameter>();
            using (var meta = new FbCommand("SELECT RDB$PROCEDURE_TYPE FROM RDB$PROCEDURES WHERE RDB$PROCEDURE_NAME = @N AND RDB$PACKAGE_NAME IS NULL", c.Connection, c.Transaction))
            {
                meta.Parameters.Add("@N", name);
                object t = meta.ExecuteScalar();
                // A SQL Server procedure whose rows have another shape for each kind its first argument names
                // (REPORTS 9, REPORTS 10 ...) is one Firebird procedure per kind: <name>_<kind>.
                if (t == null && Parameters.Count > 0 && Parameters[0].Value != null && !(Parameters[0].Value is DBNull))
                {
                    string kind = name + "_" + Convert.ToString(Parameters[0].Value, System.Globalization.CultureInfo.InvariantCulture).ToUpperInvariant();
                    if (Regex.IsMatch(kind, @"^[A-Z0-9_$]+$"))
                    {
                        meta.Parameters["@N"].Value = kind;
                        t = meta.ExecuteScalar();
                        if (t != null) name = kind;
                    }
                }
                if (t == null) throw new InvalidOperationException("Could not find stored procedure '" + name + "'.");
                type = t == DBNull.Value ? 0 : Convert.ToInt32(t);
            }
            using (var meta = new FbCommand("SELECT TRIM(P.RDB$PARAMETER_NAME), P.RDB$PARAMETER_TYPE, IIF(P.RDB$DEFAULT_SOURCE IS NULL, 0, 1), IIF(F.RDB$FIELD_TYPE = 261 AND F.RDB$FIELD_SUB_TYPE = 1, 1, 0) FROM RDB$PROCEDURE_PARAMETERS P LEFT JOIN RDB$FIELDS F ON F.RDB$FIELD_NAME = P.RDB$FIELD_SOURCE WHERE P.RDB$PROCEDURE_NAME = @N AND P.RDB$PACKAGE_NAME IS NULL ORDER BY P.RDB$PARAMETER_TYPE, P.RDB$PARAMETER_NUMBER", c.Connection, c.Transaction))
            {
                meta.Parameters.Add("@N", name);
                using (FbDataReader r = meta.ExecuteReader())
                    while (r.Read())
                        declared.Add(new ProcedureParameter { Name = r.GetString(0), Output = r.GetInt32(1) == 1, HasDefault = r.GetInt32(2) == 1, Text = r.GetInt32(3) == 1 });
            }

            var inputs = declared.Where(d => !d.Output).ToList();
            var given = inputs.Select(d =>
            {
                SqlParameter p = Parameters.Find(d.Name);
                // A T-SQL OUTPUT parameter is input and output alike: the value an Output parameter holds goes in.
                return p != null && p.Direction != ParameterDirection.ReturnValue ? p : null;
            }).ToList();
            int count = given.Count;
            while (count > 0 && given[count - 1] == null && inputs[count - 1].HasDefault) count--;

            var args = new List<string>();
            for (int i = 0; i < count; i++)
            {
                string marker = "@P" + i;
                args.Add(marker);
                FbParameter p = given[i] != null ? given[i].ToFirebird(marker) : new FbParameter(marker, DBNull.Value);
                // SQL Server turns a number or date handed to a text (BLOB) parameter into its text; Firebird's client won't.
                if (inputs[i].Text && p.Value != null && !(p.Value is DBNull) && !(p.Value is string) && !(p.Value is byte[]))
                    p.Value = Convert.ToString(p.Value, System.Globalization.CultureInfo.InvariantCulture);
                c.Parameters.Add(p);
            }
            string call = Quote(name) + (args.Count > 0 ? "(" + string.Join(", ", args) + ")" : "");
            // Firebird lets no output of a procedure share an input's name: such an output is declared with a
            // trailing "_" and read back under the input's name, as SQL Server gives the column.
            var renamed = declared.Where(d => d.Output && d.Name.EndsWith("_") && inputs.Any(i => i.Name == d.Name.TrimEnd('_'))).ToList();
            string columns = renamed.Count == 0 ? "*" : string.Join(", ", declared.Where(d => d.Output)
                .Select(d => renamed.Contains(d) ? Quote(d.Name) + " AS " + Quote(d.Name.TrimEnd('_')) : Quote(d.Name)));
            c.CommandText = type == 1 ? "SELECT " + columns + " FROM " + call : "EXECUTE PROCEDURE " + call;
        }

        static string Quote(string name)
        {
            return Regex.IsMatch(name, @"^[A-Z][A-Z0-9_$]*$") ? name : "\"" + name.Replace("\"", "\"\"") + "\"";
        }

        void SetOutputs(FbDataReader r, bool row)
        {
            var used = new HashSet<int>();
            var outputs = Parameters.Where(p => p.Direction != ParameterDirection.Input).ToList();
            var byName = new Dictionary<SqlParameter, int>();
            foreach (SqlParameter p in outputs)
                for (int i = 0; i < r.FieldCount; i++)
                    if (string.Equals(r.GetName(i), p.BareName, StringComparison.OrdinalIgnoreCase) && used.Add(i)) { byName[p] = i; break; }
            int next = 0;
            foreach (SqlParameter p in outputs)
            {
                int at;
                if (!byName.TryGetValue(p, out at))
                {
                    while (used.Contains(next)) next++;
                    at = next;
                    used.Add(at);
                }
                p.Value = row && at < r.FieldCount ? r.GetValue(at) : DBNull.Value;
            }
        }
    }
}
