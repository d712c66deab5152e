// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// the command builder writes INSERT/UPDATE/DELETE with @p1.. parameters for DbDataAdapter.Update.
using System.Data;
using System.Data.Common;

namespace SqlServerStandIn
{
    public sealed class SqlServerCommandBuilder : DbCommandBuilder
    {
        public SqlServerCommandBuilder() { QuotePrefix = "\""; QuoteSuffix = "\""; }
        public SqlServerCommandBuilder(SqlServerDataAdapter adapter) : this() { DataAdapter = adapter; }

        protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause) { }
        protected override string GetParameterName(int parameterOrdinal) => "@p" + parameterOrdinal;
        protected override string GetParameterName(string parameterName) => "@" + parameterName;
        protected override string GetParameterPlaceholder(int parameterOrdinal) => "@p" + parameterOrdinal;
        public override string QuoteIdentifier(string unquotedIdentifier) => "\"" + unquotedIdentifier.Replace("\"", "\"\"") + "\"";
        public override string UnquoteIdentifier(string quotedIdentifier) =>
            quotedIdentifier.Length > 1 && quotedIdentifier[0] == '"' && quotedIdentifier[quotedIdentifier.Length - 1] == '"'
                ? quotedIdentifier.Substring(1, quotedIdentifier.Length - 2).Replace("\"\"", "\"") : quotedIdentifier;

        protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
        {
            var a = (SqlServerDataAdapter)adapter;
            if (adapter == DataAdapter) a.RowUpdating -= Handler; else a.RowUpdating += Handler;
        }
        void Handler(object sender, RowUpdatingEventArgs e) => RowUpdatingHandler(e);
    }
}
