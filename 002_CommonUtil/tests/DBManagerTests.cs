/*
 * Tests DBManager against a real database table. Every test starts from OpenEmptyTable, which
 * drops and recreates Disk, so IDs begin at 1 and the asserted IDs and sums hold. The static
 * DoExecute runs inside transactions begun on the instance, as the ID and rollback checks show.
 * The tests cover adapter writes through '?' parameters; reads by DataSet, scalar and reader;
 * rollback; and two failing calls.
 */
extern alias sysdata;
using System;
using System.Collections;
using System.Data.OleDb;
using sysdata::System.Data;
using Xunit;

namespace CommonUtil.Tests
{
    /// <summary>DBManager on the connection string DatabaseConnection of this project's App.config.</summary>
    public class DBManagerTests
    {
        private const string Select = "SELECT ID, Name, Used FROM Disk ORDER BY ID";

        private static DBManager OpenEmptyTable()
        {
            DBManager db = new DBManager();
            db.Close();
            db.Open();
            // Dropping the table also drops its AUTOINCREMENT counter, so the next inserted row
            // gets ID 1 again.
            DBManager.DoExecute("DROP TABLE IF EXISTS Disk");
            DBManager.DoExecute("CREATE TABLE Disk (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT, Used INTEGER)");
            return db;
        }

        /// <summary>
        /// The update and delete commands look up rows by the Original ID, so a changed or deleted
        /// row is matched by the ID it was read with.
        /// </summary>
        private static OleDbParameter Column(string name, DataRowVersion version = DataRowVersion.Current) =>
            new OleDbParameter { SourceColumn = name, SourceVersion = version };

        [Fact]
        public void AdapterWritesRowsWithParametersAndTheOtherCallsReadThem()
        {
            DBManager db = OpenEmptyTable();
            ArrayList insert = new ArrayList { "INSERT INTO Disk (Name, Used) VALUES (?, ?)", new[] { Column("Name"), Column("Used") } };
            ArrayList update = new ArrayList { "UPDATE Disk SET Used = ? WHERE ID = ?", new[] { Column("Used"), Column("ID", DataRowVersion.Original) } };
            ArrayList delete = new ArrayList { "DELETE FROM Disk WHERE ID = ?", new[] { Column("ID", DataRowVersion.Original) } };

            db.BeginTransact();
            DataSet ds = db.GetDataSet("Disk", Select, insert, update, delete);
            // The null ID is filled by AUTOINCREMENT. "D'" contains a quote and is passed as a
            // parameter value, so it needs no escaping.
            ds.Tables["Disk"].Rows.Add(null, "C:", 10);
            ds.Tables["Disk"].Rows.Add(null, "D'", 20);
            db.GetDataAdapter(Select, insert, update, delete).Update(ds, "Disk");
            // The adapter's rows took IDs 1 and 2, so DoExecute returns the new ID "3".
            Assert.Equal("3", DBManager.DoExecute("INSERT INTO Disk (Name, Used) VALUES ('E:', 30)"));
            db.CommitTransact();
            db.Close();
            Assert.True(db.isClose());

            db.Open();
            ds = db.GetDataSet(Select);
            // GetDataSet without a table name fills a table named "work".
            DataTable work = ds.Tables["work"];
            Assert.Equal(new object[] { "C:", "D'", "E:" }, new[] { work.Rows[0]["Name"], work.Rows[1]["Name"], work.Rows[2]["Name"] });

            OleDbDataAdapter adapter = db.GetDataAdapter(Select, insert, update, delete);
            // The C: row changes from 10 to 15 through the update command and the D' row (20) is
            // removed through the delete command, leaving 15 + 30 = 45.
            work.Rows[0]["Used"] = 15;
            work.Rows[1].Delete();
            adapter.Update(ds, "work");
            Assert.Equal("45", db.DoExecuteScalar("SELECT SUM(Used) FROM Disk"));

            OleDbDataReader reader = db.GetDataReader(Select);
            Assert.True(reader.Read());
            Assert.Equal("C:", reader["Name"]);
            // The INTEGER column comes back as a 64-bit value, so the expected value is 15L.
            Assert.Equal(15L, reader["Used"]);
            reader.Close();
            db.Close();
        }

        [Fact]
        public void RolledBackWorkIsGone()
        {
            DBManager db = OpenEmptyTable();
            db.BeginTransact();
            DBManager.DoExecute("INSERT INTO Disk (Name, Used) VALUES ('C:', 10)");
            db.RollBackTransact();
            db.Close();
            db.Open();
            Assert.Equal("0", db.DoExecuteScalar("SELECT COUNT(*) FROM Disk"));
            db.Close();
        }

        [Fact]
        public void ErrorPaths()
        {
            DBManager db = OpenEmptyTable();
            // No row: ExecuteScalar gives null.
            Assert.Throws<NullReferenceException>(() => db.DoExecuteScalar("SELECT Name FROM Disk"));
            // A command list needs its parameter array, or null, at index 1.
            Assert.Throws<ArgumentOutOfRangeException>(() => db.GetDataAdapter(Select, new ArrayList { "INSERT INTO Disk (Name) VALUES ('C:')" }, null, null));
            db.Close();
        }
    }
}
