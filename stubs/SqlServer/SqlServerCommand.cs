// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// the command translates its T-SQL (TSqlTranslator) and runs it as an NpgsqlCommand.
using System;
using System.Data;
using System.Collections.Generic;
using System.Data.Common;
using System.Text.RegularExpressions;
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
            // for a datetime). A parameter whose type PostgreSQL cannot tell (@p IS NULL ...) goes again as text, the
            // others still untyped, so that each compares as the column it meets does (a bpchar without its trailing
            // blanks); all of them go as text when the error names none that is not so already.
            var asText = new HashSet<int>();
            while (true)
            {
                NpgsqlCommand cmd = null;
                try { return Execute(sql, execute, asText, out cmd); }
                catch (PostgresException e) when ((e.SqlState == "42P18" || e.SqlState == "42P08") && asText.Count < parameters.Count)
                {
                    int before = asText.Count;
                    var m = Regex.Match(e.MessageText ?? "", @"parameter \$(\d+)");
                    int n = m.Success ? int.Parse(m.Groups[1].Value) : 0;   // $n: the n-th parameter met in its statement
                    foreach (var st in cmd.Statements)
                        if (n > 0 && n <= st.InputParameters.Count) asText.Add(cmd.Parameters.IndexOf(st.InputParameters[n - 1]));
                    asText.Remove(-1);
                    if (asText.Count == before) for (int i = 0; i < parameters.Count; i++) asText.Add(i);
                }
            }
        }

        T Execute<T>(string sql, Func<NpgsqlCommand, T> execute, HashSet<int> asText, out NpgsqlCommand cmd)
        {
            cmd = new NpgsqlCommand(sql, connection.Inner)
            {
                CommandTimeout = CommandTimeout,
                CommandType = CommandType == CommandType.StoredProcedure ? CommandType.StoredProcedure : CommandType.Text,
            };
            for (int i = 0; i < parameters.Count; i++) cmd.Parameters.Add(parameters[i].ToNpgsql(asText.Contains(i)));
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
