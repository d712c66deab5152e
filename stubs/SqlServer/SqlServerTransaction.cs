// Stand-in for SQL Server's ADO.NET provider that hands on to PostgreSQL through Npgsql:
// the transaction wraps an NpgsqlTransaction.
using System.Data;
using System.Data.Common;
using Npgsql;

namespace SqlServerStandIn
{
    public sealed class SqlServerTransaction : DbTransaction
    {
        readonly SqlServerConnection connection;
        bool completed;
        internal readonly NpgsqlTransaction Inner;

        internal SqlServerTransaction(SqlServerConnection connection, NpgsqlTransaction inner) { this.connection = connection; Inner = inner; }

        protected override DbConnection DbConnection => completed ? null : connection;
        public new SqlServerConnection Connection => completed ? null : connection;
        public override IsolationLevel IsolationLevel => Inner.IsolationLevel;

        public override void Commit() { Inner.Commit(); Done(); }
        public override void Rollback() { Inner.Rollback(); Done(); }
        void Done() { completed = true; connection.EndTransaction(this); }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (!completed && connection.State == ConnectionState.Open) try { Inner.Rollback(); } catch (System.Exception) { }
                if (!completed) Done();
                Inner.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
