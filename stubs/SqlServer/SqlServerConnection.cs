// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// the connection takes a SQL Server connection string and opens an NpgsqlConnection.
using System;
using System.Data;
using System.Data.Common;
using Npgsql;

namespace SqlServerStandIn
{
    public sealed class SqlServerConnection : DbConnection, ICloneable
    {
        const string AutoSavepoint = "sqlserver_standin";
        readonly NpgsqlConnection inner = new NpgsqlConnection();
        string connectionString = "";
        bool savepointSet;

        internal NpgsqlConnection Inner => inner;
        internal SqlServerTransaction Transaction { get; private set; }

        public SqlServerConnection() { inner.StateChange += (s, e) => OnStateChange(e); }
        public SqlServerConnection(string connectionString) : this() { ConnectionString = connectionString; }

        public override string ConnectionString
        {
            get => connectionString;
            set { connectionString = value ?? ""; inner.ConnectionString = ToNpgsql(connectionString); }
        }
        public override int ConnectionTimeout => inner.ConnectionTimeout;
        public override string Database => inner.Database;
        public override string DataSource => inner.DataSource;
        public override string ServerVersion => inner.ServerVersion;
        public override ConnectionState State =>
            (inner.FullState & ConnectionState.Broken) != 0 ? ConnectionState.Broken
            : (inner.FullState & ConnectionState.Open) != 0 ? ConnectionState.Open
            : (inner.FullState & ConnectionState.Connecting) != 0 ? ConnectionState.Connecting : ConnectionState.Closed;

        // The server's databases: master is the home database's public schema (its catalog, db/schema/565.sql), and a
        // database made here (CREATE DATABASE, a schema of the home database) is opened as that schema, public behind it.
        // The home database is the first one opened by name (the company's, at login).
        static string home;
        public override void Open()
        {
            var b = new NpgsqlConnectionStringBuilder(inner.ConnectionString);
            if (string.Equals(b.Database, "master", StringComparison.OrdinalIgnoreCase)) { b.Database = home ?? "postgres"; inner.ConnectionString = b.ConnectionString; }
            try { inner.Open(); }
            catch (PostgresException e) when (e.SqlState == "3D000" && home != null)
            {
                var schema = b.Database.ToLowerInvariant();
                b.Database = home; b.SearchPath = "\"" + schema.Replace("\"", "\"\"") + "\",public"; inner.ConnectionString = b.ConnectionString;
                inner.Open();
                using (var c = new NpgsqlCommand("SELECT 1 FROM pg_namespace WHERE nspname = @s", inner))
                {
                    c.Parameters.AddWithValue("s", schema);
                    if (c.ExecuteScalar() == null) { inner.Close(); throw e; }
                }
            }
            if (home == null && b.SearchPath == null && !string.IsNullOrEmpty(inner.Database) && inner.Database != "postgres") home = inner.Database;
        }
        public override void Close() { Transaction = null; inner.Close(); }
        public override void ChangeDatabase(string databaseName) => inner.ChangeDatabase(databaseName);
        public override DataTable GetSchema() => inner.GetSchema();
        public override DataTable GetSchema(string collectionName) => inner.GetSchema(collectionName);
        public override DataTable GetSchema(string collectionName, string[] restrictionValues) => inner.GetSchema(collectionName, restrictionValues);
        protected override DbProviderFactory DbProviderFactory => SqlServerFactory.Instance;
        protected override DbCommand CreateDbCommand() => new SqlServerCommand { Connection = this };
        public new SqlServerCommand CreateCommand() => (SqlServerCommand)CreateDbCommand();
        public object Clone() => new SqlServerConnection(connectionString);

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            if (isolationLevel == IsolationLevel.Unspecified) isolationLevel = IsolationLevel.ReadCommitted;
            if (isolationLevel == IsolationLevel.Snapshot) isolationLevel = IsolationLevel.RepeatableRead;
            Transaction = new SqlServerTransaction(this, inner.BeginTransaction(isolationLevel));
            savepointSet = false;
            return Transaction;
        }
        internal void EndTransaction(SqlServerTransaction tx) { if (Transaction == tx) Transaction = null; }

        // SQL Server keeps a transaction going after a failed statement; PostgreSQL aborts it.
        // So inside a transaction every command runs behind a savepoint that an error rolls back to.
        internal void BeforeCommand()
        {
            if (Transaction == null) return;
            Exec(savepointSet ? "RELEASE SAVEPOINT " + AutoSavepoint + "; SAVEPOINT " + AutoSavepoint : "SAVEPOINT " + AutoSavepoint);
            savepointSet = true;
        }
        internal void AfterError()
        {
            if (Transaction == null || !savepointSet) return;
            try { Exec("ROLLBACK TO SAVEPOINT " + AutoSavepoint); } catch (Exception) { /* connection gone: nothing to save */ }
        }
        void Exec(string sql) { using (var c = new NpgsqlCommand(sql, inner)) c.ExecuteNonQuery(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { Transaction = null; inner.Dispose(); }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Maps a SQL Server connection string (Data Source/Server, Initial Catalog/Database, User ID/UID,
        /// Password/PWD, Integrated Security, Connect Timeout, pooling) to an Npgsql one; other keys are ignored.
        /// A string that already has Host= is taken as an Npgsql string. The environment variable
        /// SQLSERVER_STANDIN_NPGSQL, if set, holds Npgsql keys that override the result (e.g. "Port=5433").
        /// </summary>
        public static string ToNpgsql(string connectionString)
        {
            var src = new DbConnectionStringBuilder { ConnectionString = connectionString ?? "" };
            NpgsqlConnectionStringBuilder b;
            if (src.ContainsKey("Host")) b = new NpgsqlConnectionStringBuilder(connectionString);
            else
            {
                b = new NpgsqlConnectionStringBuilder();
                bool integrated = false;
                foreach (string key in src.Keys)
                {
                    var v = Convert.ToString(src[key]).Trim();
                    switch (key.ToLowerInvariant().Replace(" ", ""))
                    {
                        case "datasource": case "server": case "address": case "addr": case "networkaddress": SetServer(b, v); break;
                        case "initialcatalog": case "database": b.Database = v; break;
                        case "userid": case "uid": case "user": case "username": b.Username = v; break;
                        case "password": case "pwd": b.Password = v; break;
                        case "integratedsecurity": case "trusted_connection":
                            integrated = v.Equals("sspi", StringComparison.OrdinalIgnoreCase) || v.Equals("true", StringComparison.OrdinalIgnoreCase) || v.Equals("yes", StringComparison.OrdinalIgnoreCase);
                            break;
                        case "connecttimeout": case "connectiontimeout": case "timeout":
                            if (int.TryParse(v, out var t)) b.Timeout = Math.Min(Math.Max(t, 0), 1024); break;
                        case "pooling": if (bool.TryParse(v, out var pool)) b.Pooling = pool; break;
                        case "maxpoolsize": if (int.TryParse(v, out var max)) b.MaxPoolSize = max; break;
                        case "minpoolsize": if (int.TryParse(v, out var min)) b.MinPoolSize = min; break;
                        case "applicationname": b.ApplicationName = v; break;
                    }
                }
                if (integrated && string.IsNullOrEmpty(b.Username))
                {
                    b.Username = Environment.GetEnvironmentVariable("PGUSER") ?? Environment.UserName;
                    if (string.IsNullOrEmpty(b.Password)) b.Password = Environment.GetEnvironmentVariable("PGPASSWORD");
                }
            }
            var overrides = Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_NPGSQL");
            if (!string.IsNullOrWhiteSpace(overrides))
            {
                var o = new NpgsqlConnectionStringBuilder(overrides);
                foreach (string key in o.Keys) if (o.ContainsKey(key) && o.ShouldSerialize(key)) b[key] = o[key];
            }
            return b.ConnectionString;
        }

        static void SetServer(NpgsqlConnectionStringBuilder b, string server)
        {
            if (server.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase)) server = server.Substring(4);
            var comma = server.IndexOf(',');
            if (comma >= 0) { if (int.TryParse(server.Substring(comma + 1).Trim(), out var port)) b.Port = port; server = server.Substring(0, comma); }
            var slash = server.IndexOf('\\');
            if (slash >= 0) server = server.Substring(0, slash);           // named instance
            server = server.Trim();
            if (server == "." || server == "" || server.Equals("(local)", StringComparison.OrdinalIgnoreCase)
                || server.StartsWith("(localdb)", StringComparison.OrdinalIgnoreCase)) server = "localhost";
            b.Host = server;
        }
    }
}
