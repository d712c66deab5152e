// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// parameters named @x, handed on as Npgsql parameters with SqlClient's leniency about types.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.Linq;
using Npgsql;
using NpgsqlTypes;

namespace SqlServerStandIn
{
    public sealed class SqlServerParameter : DbParameter, ICloneable
    {
        DbType? dbType;
        string name = "", sourceColumn = "";

        public SqlServerParameter() { }
        public SqlServerParameter(string name, object value) { ParameterName = name; Value = value; }
        public SqlServerParameter(string name, DbType type) { ParameterName = name; DbType = type; }

        public override DbType DbType { get => dbType ?? Infer(Value); set => dbType = value; }
        public override void ResetDbType() => dbType = null;
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override bool IsNullable { get; set; }
        public override string ParameterName { get => name; set => name = value ?? ""; }
        public override int Size { get; set; }
        public override string SourceColumn { get => sourceColumn; set => sourceColumn = value ?? ""; }
        public override bool SourceColumnNullMapping { get; set; }
        public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;
        public override object Value { get; set; }
        public override byte Precision { get; set; }
        public override byte Scale { get; set; }

        public object Clone() => MemberwiseClone();
        public override string ToString() => name;

        static DbType Infer(object v)
        {
            switch (v)
            {
                case null: case DBNull _: case string _: return DbType.String;
                case int _: return DbType.Int32;
                case long _: return DbType.Int64;
                case short _: return DbType.Int16;
                case byte _: return DbType.Byte;
                case bool _: return DbType.Boolean;
                case decimal _: return DbType.Decimal;
                case double _: return DbType.Double;
                case float _: return DbType.Single;
                case DateTime _: return DbType.DateTime;
                case Guid _: return DbType.Guid;
                case byte[] _: return DbType.Binary;
                case TimeSpan _: return DbType.Time;
                default: return DbType.Object;
            }
        }

        /// <summary>The Npgsql parameter: strings go untyped so PostgreSQL infers the column's type, as SQL Server converts.</summary>
        internal NpgsqlParameter ToNpgsql(bool typed)
        {
            var p = new NpgsqlParameter { ParameterName = name.TrimStart('@'), Direction = Direction };
            var v = Coerce(Value ?? DBNull.Value);
            if (v is string s)
            {
                if (Size > 0 && s.Length > Size && Direction == ParameterDirection.Input) s = s.Substring(0, Size);   // SqlClient truncates too
                p.NpgsqlDbType = typed ? NpgsqlDbType.Text : NpgsqlDbType.Unknown;
                p.Value = s;
            }
            else
            {
                if (typed && v is DBNull) p.NpgsqlDbType = NpgsqlDbType.Text;
                p.Value = v;
            }
            return p;
        }

        object Coerce(object v)
        {
            if (v is DBNull) return v;
            if (v is Enum) v = Convert.ChangeType(v, Enum.GetUnderlyingType(v.GetType()), CultureInfo.InvariantCulture);
            if (v is char c) v = c.ToString();
            if (v is ushort || v is sbyte) v = Convert.ToInt32(v);
            else if (v is uint) v = Convert.ToInt64(v);
            else if (v is ulong) v = Convert.ToDecimal(v);
            if (dbType == null) return v;
            var target = ClrType(dbType.Value);
            if (target == null || target.IsInstanceOfType(v)) return v;
            try
            {
                if (target == typeof(Guid)) return v is string gs ? Guid.Parse(gs) : v;
                if (target == typeof(TimeSpan)) return v is DateTime dt ? dt.TimeOfDay : v is string ts ? TimeSpan.Parse(ts, CultureInfo.CurrentCulture) : v;
                if (target == typeof(string)) return Convert.ToString(v, CultureInfo.CurrentCulture);
                if (v is string str && str.Trim().Length == 0 && target != typeof(string)) return DBNull.Value;
                return Convert.ChangeType(v, target, CultureInfo.CurrentCulture);
            }
            catch (Exception e) when (e is FormatException || e is InvalidCastException || e is OverflowException) { return v; }
        }

        static Type ClrType(DbType t)
        {
            switch (t)
            {
                case DbType.AnsiString: case DbType.AnsiStringFixedLength: case DbType.String: case DbType.StringFixedLength: case DbType.Xml: return typeof(string);
                case DbType.Boolean: return typeof(bool);
                case DbType.Byte: return typeof(short);
                case DbType.Int16: return typeof(short);
                case DbType.Int32: return typeof(int);
                case DbType.Int64: return typeof(long);
                case DbType.Currency: case DbType.Decimal: case DbType.VarNumeric: return typeof(decimal);
                case DbType.Double: return typeof(double);
                case DbType.Single: return typeof(float);
                case DbType.Date: case DbType.DateTime: case DbType.DateTime2: return typeof(DateTime);
                case DbType.Time: return typeof(TimeSpan);
                case DbType.Guid: return typeof(Guid);
                default: return null;
            }
        }
    }

    /// <summary>Parameters by position or by name; names compare without the @ and ignoring case, as in SQL Server.</summary>
    public sealed class SqlServerParameterCollection : DbParameterCollection
    {
        readonly List<SqlServerParameter> items = new List<SqlServerParameter>();

        static SqlServerParameter Cast(object value)
        {
            if (value is SqlServerParameter p) return p;
            if (value is DbParameter d)
                return new SqlServerParameter(d.ParameterName, d.Value)
                { Direction = d.Direction, Size = d.Size, SourceColumn = d.SourceColumn, SourceVersion = d.SourceVersion, IsNullable = d.IsNullable };
            throw new InvalidCastException("SqlServerParameterCollection only accepts DbParameter objects.");
        }
        static string Bare(string name) => (name ?? "").TrimStart('@');

        public new SqlServerParameter this[int index] { get => items[index]; set => items[index] = value; }
        public new SqlServerParameter this[string name] { get => (SqlServerParameter)GetParameter(name); set => SetParameter(name, value); }
        public SqlServerParameter AddWithValue(string name, object value) { var p = new SqlServerParameter(name, value); items.Add(p); return p; }
        public SqlServerParameter Add(string name, DbType type) { var p = new SqlServerParameter(name, type); items.Add(p); return p; }

        public override int Count => items.Count;
        public override object SyncRoot => ((ICollection)items).SyncRoot;
        public override bool IsFixedSize => false;
        public override bool IsReadOnly => false;
        public override bool IsSynchronized => false;
        public override int Add(object value) { items.Add(Cast(value)); return items.Count - 1; }
        public override void AddRange(Array values) { foreach (var v in values) Add(v); }
        public override void Clear() => items.Clear();
        public override bool Contains(object value) => value is SqlServerParameter p && items.Contains(p);
        public override bool Contains(string value) => IndexOf(value) >= 0;
        public override void CopyTo(Array array, int index) => ((ICollection)items).CopyTo(array, index);
        public override IEnumerator GetEnumerator() => items.GetEnumerator();
        public override int IndexOf(object value) => value is SqlServerParameter p ? items.IndexOf(p) : -1;
        public override int IndexOf(string parameterName) =>
            items.FindIndex(p => string.Equals(Bare(p.ParameterName), Bare(parameterName), StringComparison.OrdinalIgnoreCase));
        public override void Insert(int index, object value) => items.Insert(index, Cast(value));
        public override void Remove(object value) { if (value is SqlServerParameter p) items.Remove(p); }
        public override void RemoveAt(int index) => items.RemoveAt(index);
        public override void RemoveAt(string parameterName) => items.RemoveAt(Index(parameterName));
        protected override DbParameter GetParameter(int index) => items[index];
        protected override DbParameter GetParameter(string parameterName) => items[Index(parameterName)];
        protected override void SetParameter(int index, DbParameter value) => items[index] = Cast(value);
        protected override void SetParameter(string parameterName, DbParameter value) => items[Index(parameterName)] = Cast(value);

        int Index(string name)
        {
            var i = IndexOf(name);
            if (i < 0) throw new IndexOutOfRangeException("No parameter named " + name + ".");
            return i;
        }
    }
}
