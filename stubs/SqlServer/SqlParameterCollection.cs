// Stand-in for System.Data.SqlClient.SqlParameterCollection: the parameters of a SQL Server
// command, looked up by name the way SQL Server binds them.
using System;
using System.Collections.Generic;
using System.Data;

namespace SqlServerStandIn
{
    public class SqlParameterCollection : List<SqlParameter>
    {
        public SqlParameter Add(string parameterName, SqlDbType dbType, int size)
        {
            var p = new SqlParameter(parameterName, dbType, size);
            Add(p);
            return p;
        }

        public SqlParameter AddWithValue(string parameterName, object value)
        {
            var p = new SqlParameter(parameterName, TypeOf(value), 0) { Value = value };
            Add(p);
            return p;
        }

        /// <summary>The parameter of that name (with or without @, any case), or null.</summary>
        public SqlParameter Find(string name)
        {
            name = name.TrimStart('@');
            return Find(p => string.Equals(p.BareName, name, StringComparison.OrdinalIgnoreCase));
        }

        static SqlDbType TypeOf(object value)
        {
            if (value is bool) return SqlDbType.Bit;
            if (value is short || value is byte) return SqlDbType.SmallInt;
            if (value is int) return SqlDbType.Int;
            if (value is long) return SqlDbType.BigInt;
            if (value is double || value is float) return SqlDbType.Float;
            if (value is decimal) return SqlDbType.Decimal;
            if (value is DateTime) return SqlDbType.DateTime;
            if (value is byte[]) return SqlDbType.VarBinary;
            return SqlDbType.NVarChar;
        }
    }
}
