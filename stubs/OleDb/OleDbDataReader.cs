// Stand-in for System.Data.OleDb.OleDbDataReader, compiled into CommonUtil off Windows: reads the
// rows of a SQLite reader, with the members that DBManager.GetDataReader's callers use.
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    public class OleDbDataReader
    {
        private readonly SqliteDataReader inner;

        internal OleDbDataReader(SqliteDataReader inner)
        {
            this.inner = inner;
        }

        public object this[string name] => inner[name];
        public bool Read() => inner.Read();
        public void Close() => inner.Close();
    }
}
