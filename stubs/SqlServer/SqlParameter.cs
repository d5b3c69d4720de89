// Stand-in for System.Data.SqlClient.SqlParameter: a named parameter of a SQL Server command,
// typed by SqlDbType. It hands its value on to Firebird in the form the Firebird column or
// procedure parameter takes (SQL Server's bit is a 0/1 SMALLINT there).
using System;
using System.Data;
using FirebirdSql.Data.FirebirdClient;

namespace SqlServerStandIn
{
    public class SqlParameter
    {
        public string ParameterName { get; set; }
        public SqlDbType SqlDbType { get; set; }
        public int Size { get; set; }
        public object Value { get; set; }
        public ParameterDirection Direction { get; set; }

        public SqlParameter(string parameterName, SqlDbType dbType, int size)
        {
            ParameterName = parameterName;
            SqlDbType = dbType;
            Size = size;
            Direction = ParameterDirection.Input;
        }

        /// <summary>The name without SQL Server's leading @.</summary>
        internal string BareName { get { return (ParameterName ?? "").TrimStart('@'); } }

        /// <summary>The Firebird parameter carrying this value; Firebird takes its type from the
        /// column or procedure parameter it is bound to.</summary>
        internal FbParameter ToFirebird(string name)
        {
            return new FbParameter(name, FirebirdValue());
        }

        /// <summary>The value as Firebird takes it: SQL Server's bit is a 0/1 SMALLINT column here.</summary>
        internal object FirebirdValue()
        {
            object v = Value ?? DBNull.Value;
            if (v == DBNull.Value) return v;
            switch (SqlDbType)
            {
                case SqlDbType.Bit:
                    if (v is string) return bool.Parse((string)v) ? (short)1 : (short)0;
                    return Convert.ToBoolean(v) ? (short)1 : (short)0;
                case SqlDbType.TinyInt: case SqlDbType.SmallInt:
                    return Convert.ToInt16(v);
                case SqlDbType.Int:
                    return Convert.ToInt32(v);
                case SqlDbType.BigInt:
                    return Convert.ToInt64(v);
                case SqlDbType.DateTime: case SqlDbType.DateTime2: case SqlDbType.SmallDateTime: case SqlDbType.Date:
                    // SQL Server reads ISO text ("2016-05-01T00:00:00") for a date; Firebird takes the date itself.
                    DateTime d;
                    if (v is string && DateTime.TryParse((string)v, System.Globalization.CultureInfo.InvariantCulture,
                            System.Globalization.DateTimeStyles.None, out d)) return d;
                    return v;
                case SqlDbType.Char: case SqlDbType.NChar: case SqlDbType.VarChar: case SqlDbType.NVarChar:
                case SqlDbType.Text: case SqlDbType.NText:
                    return v is string ? v : Convert.ToString(v);
            }
            return v;
        }
    }
}
