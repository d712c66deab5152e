// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// the command translates its T-SQL (TSqlTranslator) and runs it as an NpgsqlCommand.
using System;
using System.Data;
using System.Data.Common;
using Npgsql;

namespace SqlServerStandIn
{
    public sealed class SqlServerCommand : DbCommand, ICloneable
    {
        SqlServerConnection connection;
        SqlServerTransaction transaction;
        NpgsqlCommand running;
        readonly SqlServerParameterCollection parameters = new SqlServerParameterCollection();

        public SqlServerCommand() { }
        public SqlServerCommand(string commandText) { CommandText = commandText; }
        public SqlServerCommand(string commandText, SqlServerConnection connection) { CommandText = commandText; this.connection = connection; }
        public SqlServerCommand(string commandText, SqlServerConnection connection, SqlServerTransaction transaction) : this(commandText, connection) { this.transaction = transaction; }

        public override string CommandText { get; set; } = "";
        public override int CommandTimeout { get; set; } = 30;
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; } = true;
        public override UpdateRowSource UpdatedRowSource { get; set; } = UpdateRowSource.Both;
        public new SqlServerParameterCollection Parameters => parameters;
        public new SqlServerConnection Connection { get => connection; set => connection = value; }
        protected override DbConnection DbConnection { get => connection; set => connection = (SqlServerConnection)value; }
        protected override DbParameterCollection DbParameterCollection => parameters;
        protected override DbTransaction DbTransaction { get => transaction; set => transaction = (SqlServerTransaction)value; }
        protected override DbParameter CreateDbParameter() => new SqlServerParameter();
        public new SqlServerParameter CreateParameter() => new SqlServerParameter();

        public override void Prepare() { }
        public override void Cancel() => running?.Cancel();

        public object Clone()
        {
            var c = new SqlServerCommand(CommandText, connection, transaction)
            { CommandTimeout = CommandTimeout, CommandType = CommandType, UpdatedRowSource = UpdatedRowSource, DesignTimeVisible = DesignTimeVisible };
            foreach (SqlServerParameter p in parameters) c.parameters.Add(p.Clone());
            return c;
        }

        /// <summary>The PostgreSQL text this command runs ("" if nothing: SET NOCOUNT ON and the like).</summary>
        public string TranslatedText =>
            CommandType == CommandType.TableDirect ? "SELECT * FROM " + TSqlTranslator.Translate(CommandText)
            : CommandType == CommandType.StoredProcedure ? CommandText : TSqlTranslator.Translate(CommandText);

        /// <summary>
        /// The rows changed. A stored procedure call reports what its function returns when that is a number (the
        /// rows the procedure changed, as SQL Server counts them), else -1.
        /// </summary>
        public override int ExecuteNonQuery() => CommandType == CommandType.Text && TSqlTranslator.Translate(CommandText).StartsWith("SELECT * FROM ") && TSqlTranslator.IsProcedureCall(CommandText)
            ? Run(c => { var n = c.ExecuteScalar(); return n is int || n is long || n is decimal ? Convert.ToInt32(n) : -1; }, -1)
            : Run(c => c.ExecuteNonQuery(), -1);
        public override object ExecuteScalar() => Run(c => c.ExecuteScalar(), null);
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) =>
            Run<DbDataReader>(c => new SqlServerDataReader(c.ExecuteReader(behavior)), null, "SELECT WHERE false");

        /// <summary>Runs the translated text; <paramref name="emptyText"/> stands in when nothing is left (readers need one).</summary>
        T Run<T>(Func<NpgsqlCommand, T> execute, T nothing, string emptyText = null)
        {
            if (connection == null) throw new InvalidOperationException("The command's Connection property has not been initialized.");
            var sql = TranslatedText;
            if (string.IsNullOrWhiteSpace(sql))
            {
                if (emptyText == null) return nothing;
                sql = emptyText;
            }
            // Strings and NULLs go untyped so PostgreSQL converts them as SQL Server would ('5' for an int, '20240105'
            // for a datetime); where PostgreSQL cannot tell the type (@p IS NULL ...), run again with them as text.
            try { return Execute(sql, execute, typed: false); }
            catch (PostgresException e) when (e.SqlState == "42P18" || e.SqlState == "42P08") { return Execute(sql, execute, typed: true); }
        }

        T Execute<T>(string sql, Func<NpgsqlCommand, T> execute, bool typed)
        {
            var cmd = new NpgsqlCommand(sql, connection.Inner)
            {
                CommandTimeout = CommandTimeout,
                CommandType = CommandType == CommandType.StoredProcedure ? CommandType.StoredProcedure : CommandType.Text,
            };
            foreach (SqlServerParameter p in parameters) cmd.Parameters.Add(p.ToNpgsql(typed));
            running = cmd;
            connection.BeforeCommand();
            try
            {
                var result = execute(cmd);
                for (int i = 0; i < parameters.Count; i++)
                    if (parameters[i].Direction != ParameterDirection.Input) parameters[i].Value = cmd.Parameters[i].Value;
                return result;
            }
            catch (PostgresException) { connection.AfterError(); throw; }
            finally { running = null; }
        }
    }
}
