// Part of the SQL Server stand-in: SQL Server's bit comes back as Boolean. The Firebird database
// keeps a bit as a 0/1 SMALLINT of the domain BIT (so T-SQL's "= 1" still works); this finds
// which result columns are of that domain (a table's column, or a selectable procedure's output
// parameter) and turns their values into Boolean.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Data;
using FirebirdSql.Data.FirebirdClient;

namespace SqlServerStandIn
{
    static class BitColumns
    {
        static readonly ConcurrentDictionary<string, HashSet<string>> ByDatabase = new ConcurrentDictionary<string, HashSet<string>>();

        /// <summary>"TABLE.COLUMN" of every BIT column of the command's database.</summary>
        static HashSet<string> Of(FbCommand c)
        {
            return ByDatabase.GetOrAdd(c.Connection.ConnectionString, _ =>
            {
                var set = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                // Columns of tables and views, and output parameters of selectable procedures.
                using (var q = new FbCommand("SELECT TRIM(RDB$RELATION_NAME) || '.' || TRIM(RDB$FIELD_NAME) FROM RDB$RELATION_FIELDS WHERE RDB$FIELD_SOURCE = 'BIT' " +
                    "UNION SELECT TRIM(RDB$PROCEDURE_NAME) || '.' || TRIM(RDB$PARAMETER_NAME) FROM RDB$PROCEDURE_PARAMETERS WHERE RDB$FIELD_SOURCE = 'BIT' AND RDB$PARAMETER_TYPE = 1", c.Connection, c.Transaction))
                using (FbDataReader r = q.ExecuteReader())
                    while (r.Read()) set.Add(r.GetString(0));
                return set;
            });
        }

        /// <summary>Per result column: its name when it is a BIT column, else null.</summary>
        internal static string[] Find(FbCommand c, DataTable schema)
        {
            HashSet<string> bits = Of(c);
            var found = new string[schema.Rows.Count];
            for (int i = 0; i < found.Length; i++)
                if (bits.Contains(Convert.ToString(schema.Rows[i]["BaseTableName"]).Trim() + "." + Convert.ToString(schema.Rows[i]["BaseColumnName"]).Trim()))
                    found[i] = Convert.ToString(schema.Rows[i]["ColumnName"]);
            return found;
        }

        internal static string[] Find(FbCommand c)
        {
            using (FbDataReader r = c.ExecuteReader(CommandBehavior.SchemaOnly))
                return Find(c, r.GetSchemaTable());
        }

        internal static object ToBoolean(object value)
        {
            return value == null || value == DBNull.Value ? value : (object)(Convert.ToInt64(value) != 0);
        }

        /// <summary>Turns the table's bit columns (by position from the result's first column; by name where a table
        /// filled again holds its columns in another order) into Boolean ones.</summary>
        internal static void Apply(DataTable t, string[] bits, int first)
        {
            for (int i = 0; i < bits.Length && first + i < t.Columns.Count; i++)
            {
                if (bits[i] == null) continue;
                DataColumn old = t.Columns[first + i].ColumnName.StartsWith(bits[i], StringComparison.OrdinalIgnoreCase) || !t.Columns.Contains(bits[i]) ? t.Columns[first + i] : t.Columns[bits[i]];
                if (old.DataType == typeof(bool)) continue;
                if (t.Rows.Count == 0) { old.DataType = typeof(bool); continue; }
                var col = new DataColumn(old.ColumnName + "\u0001", typeof(bool)) { AllowDBNull = old.AllowDBNull };
                t.Columns.Add(col);
                foreach (DataRow row in t.Rows) row[col] = ToBoolean(row[old]);
                int ordinal = old.Ordinal;
                string name = old.ColumnName;
                t.Columns.Remove(old);
                col.ColumnName = name;
                col.SetOrdinal(ordinal);
            }
        }
    }
}
