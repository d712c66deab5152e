// Part of the SQL Server stand-in: the reader of a command's rows, over Npgsql's. PostgreSQL gives a
// numeric(18,6) value with its six decimals (2.000000); a whole number of such a column (read with scale 6;
// money columns with 2 decimals keep theirs) comes back without them (2), so the
// code that keeps integers there writes them into its SQL text and DataTable filters as it means them, in
// any culture ("2", not "2,000000").
using System;
using System.Collections;
using System.Data;
using System.Data.Common;

namespace SqlServerStandIn
{
    sealed class SqlServerDataReader : DbDataReader
    {
        readonly DbDataReader r;
        public SqlServerDataReader(DbDataReader inner) { r = inner; }

        static object Norm(object v) => v is decimal d && ((decimal.GetBits(d)[3] >> 16) & 0xFF) == 6 && d == decimal.Truncate(d) ? decimal.Truncate(d) : v;

        public override object GetValue(int i) => Norm(r.GetValue(i));
        public override int GetValues(object[] values)
        {
            int n = r.GetValues(values);
            for (int i = 0; i < n; i++) values[i] = Norm(values[i]);
            return n;
        }
        public override decimal GetDecimal(int i) => (decimal)Norm(r.GetDecimal(i));
        public override object this[int i] => GetValue(i);
        public override object this[string name] => GetValue(r.GetOrdinal(name));
        public override int Depth => r.Depth;
        public override int FieldCount => r.FieldCount;
        public override bool HasRows => r.HasRows;
        public override bool IsClosed => r.IsClosed;
        public override int RecordsAffected => r.RecordsAffected;
        public override bool GetBoolean(int i) => r.GetBoolean(i);
        public override byte GetByte(int i) => r.GetByte(i);
        public override long GetBytes(int i, long o, byte[] b, int bo, int len) => r.GetBytes(i, o, b, bo, len);
        public override char GetChar(int i) => r.GetChar(i);
        public override long GetChars(int i, long o, char[] b, int bo, int len) => r.GetChars(i, o, b, bo, len);
        public override string GetDataTypeName(int i) => r.GetDataTypeName(i);
        public override DateTime GetDateTime(int i) => r.GetDateTime(i);
        public override double GetDouble(int i) => r.GetDouble(i);
        public override IEnumerator GetEnumerator() => new DbEnumerator(this);
        public override Type GetFieldType(int i) => r.GetFieldType(i);
        public override float GetFloat(int i) => r.GetFloat(i);
        public override Guid GetGuid(int i) => r.GetGuid(i);
        public override short GetInt16(int i) => r.GetInt16(i);
        public override int GetInt32(int i) => r.GetInt32(i);
        public override long GetInt64(int i) => r.GetInt64(i);
        public override string GetName(int i) => r.GetName(i);
        public override int GetOrdinal(string name) => r.GetOrdinal(name);
        public override string GetString(int i) => r.GetString(i);
        public override bool IsDBNull(int i) => r.IsDBNull(i);
        public override bool NextResult() => r.NextResult();
        public override bool Read() => r.Read();
        /// <summary>
        /// The columns' schema. SqlClient tells every column's AllowDBNull; Npgsql reads it from the catalog only with
        /// CommandBehavior.KeyInfo and leaves it DBNull otherwise: then a column may hold NULL (True), as the result
        /// column of an outer join or an expression may.
        /// </summary>
        public override DataTable GetSchemaTable()
        {
            DataTable t = r.GetSchemaTable();
            if (t != null && t.Columns.Contains("AllowDBNull"))
                foreach (DataRow c in t.Rows) if (c["AllowDBNull"] is DBNull) c["AllowDBNull"] = true;
            return t;
        }
        public override void Close() => r.Close();
        protected override void Dispose(bool disposing) { if (disposing) r.Dispose(); base.Dispose(disposing); }
    }
}
