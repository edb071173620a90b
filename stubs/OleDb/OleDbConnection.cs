// Stand-in for System.Data.OleDb.OleDbConnection, compiled into CommonUtil off Windows, where
// Mono has no OLE DB. It opens the SQLite file named by the connection string's Data Source
// through Mono.Data.Sqlite; Provider and the password are ignored.
using System.Data.Common;
using System.IO;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    public class OleDbConnection : DbConnection
    {
        private string connectionString;
        internal SqliteConnection Inner { get; private set; }

        public OleDbConnection(string connectionString)
        {
            ConnectionString = connectionString;
        }

        public override string ConnectionString
        {
            get { return connectionString; }
            set
            {
                connectionString = value;
                DbConnectionStringBuilder builder = new DbConnectionStringBuilder { ConnectionString = value };
                string path = ((string)builder["Data Source"]).Replace('\\', Path.DirectorySeparatorChar);
                // Setting the string builds a new SQLite connection even while the old one is
                // open; the real OleDbConnection refuses a new string while open.
                Inner = new SqliteConnection("Data Source=" + path);
            }
        }

        public override string Database => Inner.Database;
        public override string DataSource => Inner.DataSource;
        public override string ServerVersion => Inner.ServerVersion;
        public override ConnectionState State => Inner.State;
        public override void ChangeDatabase(string databaseName) => Inner.ChangeDatabase(databaseName);
        public override void Open() => Inner.Open();
        public override void Close() => Inner.Close();

        public new OleDbTransaction BeginTransaction() => new OleDbTransaction(this, Inner.BeginTransaction());

        /// <summary>
        /// The isolation level is ignored here, unlike the real connection.
        /// </summary>
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => BeginTransaction();
        protected override DbCommand CreateDbCommand() => new OleDbCommand(null, this);
    }
}
