/*
 * Wraps one OLE DB connection and an optional transaction, both held in static fields, so every
 * DBManager instance and the static DoExecute share them. The constructor builds the connection
 * once from the "DatabaseConnection" configuration entry. Open must be called before any query,
 * and BeginTransact only after Open. Every command built by GetDataAdapter, GetDataReader,
 * DoExecute and DoExecuteScalar joins the current transaction when one exists. Close closes the
 * connection and disposes and clears the transaction.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.OleDb;
using System.Configuration;
namespace CommonUtil
{
	public class DBManager
	{
		/// <summary>
		/// Shared by all instances, created by the first construction and kept afterwards; Close
		/// does not null it, so a later Open reuses the same object.
		/// </summary>
		private static OleDbConnection Conn;
		/// <summary>
		/// Set by BeginTransact and cleared only by Close, so after a commit or rollback new
		/// commands still attach to it until Close runs.
		/// </summary>
		private static OleDbTransaction Transact;

		public DBManager()
		{
			Connection();
		}
	
		public void Connection()
		{
			 if (Conn == null)
			 {
				ConnectionStringSettings settings = ConfigurationManager.ConnectionStrings["DatabaseConnection"];
				
				string filepath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
			    // The configured connection string is used as a format pattern filled with the
			    // common application data folder and a second argument.
			    string connstring = string.Format(settings.ConnectionString, filepath,"<database-password>");
				 Conn = new OleDbConnection(connstring); 
               
			 }
		}
		

		public void Open()
		{
			// Opening only when not already open avoids the exception OleDbConnection.Open raises
			// on an already open connection.
			if (Conn.State != ConnectionState.Open)
			{
				Conn.Open();
			}
		}

		public void Close()
		{
			if (Conn != null)
			{
				Conn.Close();
			}
                
            if(Transact != null){
            	Transact.Dispose();
                Transact = null;
            }
		}
		public bool isClose()
		{
			// Only the Closed state returns true; states such as Connecting or Broken return
			// false.
			if (Conn.State == ConnectionState.Closed)
			{
				return true;
			}

			return false;
		}
		
		public void BeginTransact()
		{
			// Requires an open connection, because OleDbConnection.BeginTransaction fails on a
			// closed one.
			Transact = Conn.BeginTransaction();
		}
		public void CommitTransact()
		{
			Transact.Commit(); 
		}
		public void RollBackTransact()
		{
			Transact.Rollback();
		}
		/// <summary>
		/// Only the SELECT runs here; the insert, update and delete commands go onto an adapter
		/// that is discarded after the fill.
		/// </summary>
		public DataSet GetDataSet(string tableName, string sqlSelect, ArrayList sqlInsert, ArrayList sqlUpdate, ArrayList sqlDelete)
		{
			DataSet dataSet = new DataSet(tableName);
            OleDbDataAdapter adapter = GetDataAdapter(sqlSelect, sqlInsert, sqlUpdate, sqlDelete);
            adapter.Fill(dataSet, tableName);

            return dataSet;

		}

		public DataSet GetDataSet(string sqlSelect)
		{
			DataSet dataSet = new DataSet("work");
			OleDbDataAdapter adapter = GetDataAdapter(sqlSelect, null, null, null);
			adapter.Fill(dataSet, "work");

			return dataSet;

		}
		/// <summary>
		/// Each of sqlInsert, sqlUpdate and sqlDelete is read as a two-item list: item 0 gives the
		/// command text, item 1 an OleDbParameter array or null. A null or empty list leaves that
		/// command unset.
		/// </summary>
		public OleDbDataAdapter GetDataAdapter(string sqlSelect, ArrayList sqlInsert, ArrayList sqlUpdate, ArrayList sqlDelete)
		{
			
			OleDbDataAdapter dataAdapter = new OleDbDataAdapter(sqlSelect, Conn);
			if (Transact != null)
			{
				dataAdapter.SelectCommand.Transaction = Transact;	
			}
            if (sqlInsert != null && sqlInsert.Count > 0)
            {
                OleDbCommand insertCmd = new OleDbCommand();
                insertCmd.Connection = Conn;
                insertCmd.CommandText = sqlInsert[0].ToString();
				if (Transact != null)
				{
					insertCmd.Transaction = Transact;	
				}
				

                dataAdapter.InsertCommand = insertCmd;
                OleDbParameter[] parameters = (OleDbParameter[])sqlInsert[1];
                if (parameters != null)
                {
					dataAdapter.InsertCommand.Parameters.AddRange(parameters);	
                }
            }

            if (sqlUpdate != null && sqlUpdate.Count > 0)
            {
                
                OleDbCommand updateCmd = new OleDbCommand();
                updateCmd.Connection    =   Conn;
                updateCmd.CommandText   =   sqlUpdate[0].ToString();
				if (Transact != null)
				{
					updateCmd.Transaction = Transact;	
				}
				

                dataAdapter.UpdateCommand = updateCmd;
                OleDbParameter[] parameters = (OleDbParameter[])sqlUpdate[1];
                if (parameters != null)
                {
                    dataAdapter.UpdateCommand.Parameters.AddRange(parameters);
                }
            }

            if (sqlDelete != null && sqlDelete.Count > 0)
            {
                OleDbCommand deleteCmd = new OleDbCommand();
                deleteCmd.Connection    =   Conn;
                deleteCmd.CommandText   =   sqlDelete[0].ToString();
				if (Transact != null)
				{
					deleteCmd.Transaction = Transact;	
				}
				

                dataAdapter.DeleteCommand = deleteCmd;
                OleDbParameter[] parameters = (OleDbParameter[])sqlDelete[1];

                if (parameters != null)
                {
					dataAdapter.DeleteCommand.Parameters.AddRange(parameters);	
                }
            }

            return dataAdapter;
		}

        public OleDbDataReader GetDataReader(string strCmd)
        {
            OleDbDataReader dataReader = null;

			try
			{
				OleDbCommand cmd = new OleDbCommand(strCmd, Conn);
				if (Transact != null)
				{
					cmd.Transaction = Transact;	
				}
				
				
				// The returned reader keeps the shared connection busy until the caller closes it.
				dataReader = cmd.ExecuteReader();
			
			}
			catch(Exception ex)
			{
				throw ex;
			}

			return dataReader;
        }
        

		
		/// <summary>
		/// Static, so it uses the shared connection without an instance; some instance must already
		/// have created and opened it.
		/// </summary>
		public static string DoExecute(string strCmd)
		{
			Object	objLastID	=	null;

			try
			{
				OleDbCommand cmd = new OleDbCommand(strCmd, Conn);
				if (Transact != null)
				{
					cmd.Transaction = Transact;	
				}
				
				cmd.ExecuteScalar();

				// @@IDENTITY is read on the same connection straight after the statement, so after
				// an INSERT it yields the new row's identity value.
				cmd = new OleDbCommand("SELECT @@IDENTITY", Conn);
				if (Transact != null)
				{
					cmd.Transaction = Transact;	
				}
				

				objLastID = cmd.ExecuteScalar();
			}
			catch(Exception ex)
			{
				throw ex;
			}
			return objLastID.ToString();
		}
		public string DoExecuteScalar(string strCmd)
		{
			Object	objValue	=	null;

			try
			{
				OleDbCommand cmd = new OleDbCommand(strCmd, Conn);
				if (Transact != null)
				{
					cmd.Transaction = Transact;	
				}
				objValue = cmd.ExecuteScalar();
			}
			catch(Exception ex)
			{
				throw ex;
			}
			return objValue.ToString();
		}
	}
}
