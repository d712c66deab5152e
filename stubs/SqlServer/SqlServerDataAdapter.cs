// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// the data adapter (Fill/Update come from DbDataAdapter over SqlServerCommand).
using System;
using System.Data;
using System.Data.Common;

namespace SqlServerStandIn
{
    public sealed class SqlServerDataAdapter : DbDataAdapter
    {
        public SqlServerDataAdapter() { }
        public SqlServerDataAdapter(SqlServerCommand selectCommand) { SelectCommand = selectCommand; }
        public SqlServerDataAdapter(string selectCommandText, SqlServerConnection connection) : this(new SqlServerCommand(selectCommandText, connection)) { }
        public SqlServerDataAdapter(string selectCommandText, string connectionString) : this(selectCommandText, new SqlServerConnection(connectionString)) { }

        public event EventHandler<RowUpdatingEventArgs> RowUpdating;
        public event EventHandler<RowUpdatedEventArgs> RowUpdated;

        protected override void OnRowUpdating(RowUpdatingEventArgs value) => RowUpdating?.Invoke(this, value);
        protected override void OnRowUpdated(RowUpdatedEventArgs value) => RowUpdated?.Invoke(this, value);
    }
}
