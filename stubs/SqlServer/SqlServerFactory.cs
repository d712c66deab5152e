// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// the factory that DbProviderFactories returns for the invariant name System.Data.SqlClient.
using System.Data;
using System.Data.Common;
using System.IO;
using System.Reflection;

namespace SqlServerStandIn
{
    public sealed class SqlServerFactory : DbProviderFactory
    {
        /// <summary>DbProviderFactories reads this field.</summary>
        public static readonly SqlServerFactory Instance = new SqlServerFactory();

        SqlServerFactory() { }

        public override bool CanCreateDataSourceEnumerator => false;
        public override DbConnection CreateConnection() => new SqlServerConnection();
        public override DbCommand CreateCommand() => new SqlServerCommand();
        public override DbParameter CreateParameter() => new SqlServerParameter();
        public override DbDataAdapter CreateDataAdapter() => new SqlServerDataAdapter();
        public override DbCommandBuilder CreateCommandBuilder() => new SqlServerCommandBuilder();
        public override DbConnectionStringBuilder CreateConnectionStringBuilder() => new DbConnectionStringBuilder();

        /// <summary>
        /// Makes DbProviderFactories.GetFactory("System.Data.SqlClient") return this factory. Needed because
        /// System.Data (Mono 6.8, and the .NET Framework 4.x code it comes from) lists its own SqlClient first and
        /// ignores a config entry of the same invariant name, so the app.config &lt;remove&gt;/&lt;add&gt; alone has no effect.
        /// Call it once at start-up, before the first GetFactory. Returns false if System.Data's table was not found.
        /// </summary>
        public static bool Register(string invariantName = "System.Data.SqlClient")
        {
            DbProviderFactories.GetFactoryClasses();                                          // builds the table
            var field = typeof(DbProviderFactories).GetField("_providerTable", BindingFlags.NonPublic | BindingFlags.Static);
            if (!(field?.GetValue(null) is DataTable table)) return false;
            lock (table)
            {
                var readOnly = new bool[table.Columns.Count];
                for (int i = 0; i < readOnly.Length; i++) { readOnly[i] = table.Columns[i].ReadOnly; table.Columns[i].ReadOnly = false; }
                var row = table.Rows.Find(invariantName);
                if (row == null) { row = table.NewRow(); row["InvariantName"] = invariantName; table.Rows.Add(row); }
                row["Name"] = "SQL Server stand-in (PostgreSQL)";
                row["Description"] = "T-SQL translated and run on PostgreSQL through Npgsql";
                row["AssemblyQualifiedName"] = typeof(SqlServerFactory).AssemblyQualifiedName;
                table.AcceptChanges();
                for (int i = 0; i < readOnly.Length; i++) table.Columns[i].ReadOnly = readOnly[i];
            }
            return true;
        }

        /// <summary>The PostgreSQL functions and operators the translated SQL relies on (embedded setup.sql).</summary>
        public static string SetupSql
        {
            get
            {
                using (var s = typeof(SqlServerFactory).Assembly.GetManifestResourceStream("SqlServerStandIn.setup.sql"))
                using (var r = new StreamReader(s)) return r.ReadToEnd();
            }
        }
    }
}
