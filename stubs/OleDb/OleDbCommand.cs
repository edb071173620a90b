// Stand-in for System.Data.OleDb.OleDbCommand, compiled into CommonUtil off Windows. Each run
// hands the text to a SQLite command on the same connection: '?' markers take the parameters'
// values in order, and "SELECT @@IDENTITY" asks for the connection's last inserted row id.
using System.Data.Common;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    public class OleDbCommand : DbCommand
    {
        public OleDbCommand()
        {
        }

        public OleDbCommand(string cmdText, OleDbConnection connection)
        {
            CommandText = cmdText;
            Connection = connection;
        }

        public override string CommandText { get; set; }
        public override int CommandTimeout { get; set; }
        public override CommandType CommandType { get; set; }
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; }
        public new OleDbConnection Connection { get; set; }
        public new OleDbTransaction Transaction { get; set; }
        public new OleDbParameterCollection Parameters { get; } = new OleDbParameterCollection();

        protected override DbConnection DbConnection
        {
            get { return Connection; }
            set { Connection = (OleDbConnection)value; }
        }

        protected override DbTransaction DbTransaction
        {
            get { return Transaction; }
            set { Transaction = (OleDbTransaction)value; }
        }

        protected override DbParameterCollection DbParameterCollection => Parameters;

        /// <summary>
        /// This stub does nothing; the real OleDbCommand.Cancel tries to cancel the running
        /// command.
        /// </summary>
        public override void Cancel()
        {
        }

        public override void Prepare()
        {
        }

        protected override DbParameter CreateDbParameter() => new OleDbParameter();

        public override int ExecuteNonQuery() => ToSqlite().ExecuteNonQuery();
        public override object ExecuteScalar() => ToSqlite().ExecuteScalar();
        public new OleDbDataReader ExecuteReader() => new OleDbDataReader(ToSqlite().ExecuteReader());
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => ToSqlite().ExecuteReader(behavior);

        private SqliteCommand ToSqlite()
        {
            string text = CommandText.Trim().Equals("SELECT @@IDENTITY", StringComparison.OrdinalIgnoreCase)
                ? "SELECT last_insert_rowid()" : CommandText;
            SqliteCommand command = new SqliteCommand(text, Connection.Inner);
            if (Transaction != null)
            {
                command.Transaction = Transaction.Inner;
            }
            // Only each parameter's Value is passed on, by position; DbType, Size and Direction
            // are dropped, unlike the real OLE DB command.
            foreach (OleDbParameter parameter in Parameters)
            {
                command.Parameters.Add(new SqliteParameter { Value = parameter.Value });
            }
            return command;
        }
    }
}
