using System.Diagnostics;

using Microsoft.Win32;
using Microsoft.VisualBasic.CompilerServices;
using System.Data;
using System.Data.OleDb;

namespace CROLEDB.CROLEDB
{
	/// <summary>
	/// Wraps OLE DB lookups for the reporting tool. Methods never throw: failures leave ErrorCode
	/// at -1 and ErrorMessage set, and return false or null instead.
	/// </summary>
	public class CROLEDBHelper
	{
		
		// ************************************************************
		// ---- Private variables -----
		// ************************************************************
		
		
		private DataTable m_ProvidersDataTable;
		private DataTable m_TablesDataTable;
		private DataTable m_TableSchemaDataTable;
		
		private string m_ConnectString;
		private string m_SqlStatement; // SQL SELECT Statement
		
		/// <summary>
		/// Stored by the constructor but never read by any method here, so it does not limit the
		/// preview rows.
		/// </summary>
		private long m_NumRows; // # of rows to return
		
		// Native Error Trapping
		private int m_NativeError;
		/// <summary>
		/// Only written on failure, so after a later success it may still hold an older message.
		/// Check ErrorCode first.
		/// </summary>
		private string m_ErrorMessage;
		
		// ************************************************************
		// ---- Public Propreties -----
		// ************************************************************
		
		// ************************************************************
		// ErrorMessage Read-Only Property
		
		public string ErrorMessage
		{
			get
			{
				return m_ErrorMessage;
			}
		}
		
		// ************************************************************
		// ErrorCode Read-Only Property
		
		public int ErrorCode
		{
			get
			{
				return m_NativeError;
			}
		}
		
		// ************************************************************
		// ---- ConnectString Property
		
		
		public string ConnectString
		{
			set
			{
				m_ConnectString = value;
			}
			get
			{
				return m_ConnectString;
			}
		}
		
		// ************************************************************
		// ---- ProviderTable Read-Only Property
		
		
		public DataTable ProviderTable
		{
			get
			{
				// Each read rebuilds the provider list from the registry. Reset first so a stale
				// -1 does not survive a successful rebuild.
				m_NativeError = 0;
				try
				{
					// Throws if the constructor failed to create the table. The catch then leaves
					// the property returning null.
					m_ProvidersDataTable.Clear();
					// Populate our Providers table with installed OLEDB Providers.
					BuildDSNDataTable();
				}
				catch (System.Exception e)
				{
					m_ErrorMessage = e.Message;
					m_NativeError = -1;
					// After a failure this field stays null, so every later read fails again at
					// Clear and returns null.
					m_ProvidersDataTable = null;
				}
				return m_ProvidersDataTable;
			}
		}
		
		// ************************************************************
		// ---- TablesDataTable Read-Only Property
		
		
		public DataTable TablesDataTable
		{
			get
			{
				return m_TablesDataTable;
			}
		}
		
		// ************************************************************
		// ---- Table Schema Datatable Read-Only Property
		
		public DataTable TableSchema
		{
			get
			{
				return m_TableSchemaDataTable;
			}
		}
		
		// ************************************************************
		// Constructors
		
		public CROLEDBHelper() : base()
		{
			// The constructor never throws. A failure in InitializeTables is reported only through
			// ErrorCode and ErrorMessage.
			m_NativeError = 0;
			try
			{
				InitializeTables();
			}
			catch (System.Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
			}
		}

		// ************************************************************
		// Constructors
		
		public CROLEDBHelper(string ConnString, string SqlStatement, long NumRows) : base()
		{
			m_NativeError = 0;
			try
			{
				InitializeTables();
				// Assigned after InitializeTables, so these would be skipped if it threw. It
				// catches its own errors, so in practice they are always stored.
				m_ConnectString = ConnString;
				m_SqlStatement = SqlStatement;
				m_NumRows = NumRows;
			}
			catch (System.Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
			}
		}

		// ************************************************************
		
		// define the Tables for our cursors...
		private void InitializeTables()
		{
			m_NativeError = 0;
			try
			{
				//Create the Providers DataTable and the columns
				m_ProvidersDataTable = new DataTable("ProvidersList");
				m_ProvidersDataTable.Columns.Add(new DataColumn("OLEDB_PROVIDER"));
				m_ProvidersDataTable.Columns.Add(new DataColumn("PROGID"));
				m_ProvidersDataTable.Columns.Add(new DataColumn("VERSION_INDEPENDENT_PROGID"));
			}
			catch (System.Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
			}
		}

		
		// ************************************************************
		// Step 1: Obtain a List of currently installed OLEDB providers from the Registry
		//			and put them into a data table.
		
		public bool BuildDSNDataTable()
		{
			// Rows accumulate in m_ProvidersDataTable. Calling this directly without
			// ProviderTable's Clear adds every provider again as duplicates.
			DataRow providerRow;
			int i;
			RegistryKey hke = null;
			string[] sSubKeyNames;
			// Counts found providers starting from -1, so it ends at one less than the count. It
			// is not returned or stored.
			short iSubKeyCount = -1;
			bool status = true;
			
			m_NativeError = 0;
			try
			{
				// Open the CLSID registry key
				hke = Registry.ClassesRoot.OpenSubKey("CLSID", false);
				
				// Get an array containing the subkeys names
				sSubKeyNames = hke.GetSubKeyNames();
				
				// Cycle through the subkeys & pass to a function to see if they are OLEDB Providers
				
				for (i = 0; i < sSubKeyNames.Length; i++)
				{
					
					RegistryKey rk = hke.OpenSubKey(sSubKeyNames[i], false);
					
					// If a provider, add it to our ProvidersDatatable
					providerRow = SearchKeys(rk);
					if (rk != null)
					{
						rk.Close();
					}
					// A null row means either no provider key or a failure inside SearchKeys.
					// SearchKeys' error then overwrites ErrorCode to -1 while the loop goes on.
					if (providerRow != null)
					{
						iSubKeyCount = (short) (iSubKeyCount + 1);
						m_ProvidersDataTable.Rows.Add(providerRow);
					}
					
				}
			}
			catch (System.Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
				// A failure part way through keeps the rows added so far. The table may be partial
				// even though false is returned.
				status = false;
			}
			finally
			{
				if (hke != null)
				{
					hke.Close();
				}
			}
			return status;
		}
		
		// return a DataRow containing the names of the OLE DB Provider, prog id and version independent prog id
		public DataRow SearchKeys(RegistryKey key)
		{
			// Returns null unless the key has an "OLE DB Provider" subkey. Missing sub-values
			// become empty strings rather than failing the whole row.
			DataRow providerRow;
			string provname;
			// with a keyname like "OLE DB Provider".
			RegistryKey providerKey = null;
			string progid = "";
			string versionIndependentProgid = "";
			
			provname = "";
			providerRow = null;
			// This resets the shared error code on every call, which can hide an earlier failure
			// from the caller.
			m_NativeError = 0;
			try
			{
				providerKey = key.OpenSubKey("OLE DB Provider");
				if (providerKey != null)
				{
					providerRow = m_ProvidersDataTable.NewRow();
					// Only the first value name is used, normally the default value. If the
					// provider key has no values, valuenames[0] throws and leaves all three
					// strings empty.
					string[] valuenames = providerKey.GetValueNames();
					try
					{
						// The ProgID subkey is read with the value name taken from the provider
						// key. A missing subkey throws NullReferenceException, which is swallowed
						// and leaves the string empty.
						using (RegistryKey subKey = key.OpenSubKey("ProgID", false))
						{
							progid = Conversions.ToString(subKey.GetValue(valuenames[0]));
						}
					}
					catch (System.Exception) {
					}
					try
					{
						// Same as above: when VersionIndependentProgID is missing, the column
						// stays an empty string.
						using (RegistryKey subKey = key.OpenSubKey("VersionIndependentProgID", false))
						{
							versionIndependentProgid = Conversions.ToString(subKey.GetValue(valuenames[0]));
						}
					}
					catch (System.Exception) {
					}
					try
					{
						provname = Conversions.ToString(providerKey.GetValue(valuenames[0]));
					}
					catch (System.Exception) {
					}
					// Add the progid & version string to our table
					providerRow["PROGID"] = progid;
					providerRow["VERSION_INDEPENDENT_PROGID"] = versionIndependentProgid;
					providerRow["OLEDB_PROVIDER"] = provname;
				}
			}
			catch (System.Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
				providerRow = null;
			}
			finally
			{
				if (providerKey != null)
				{
					providerKey.Close();
				}
			}
			return providerRow;
		}

		// ************************************************************
		// Step 2: Build a list of all the tables using our connection string.
		
		public bool BuildTablesDataTable(string ConnectStr)
		{
			// set our property variable
			m_ConnectString = ConnectStr;
			// Uses m_ConnectString as it stands; it may be null if never set.
			return BuildTablesDataTable();
		}
		
		public bool BuildTablesDataTable()
		{
			OleDbConnection cn = null;
			bool status = true;
			try
			{
				// Connect to the database
				cn = new OleDbConnection();
				cn.ConnectionString = m_ConnectString;
				cn.Open();
				
				// Get a list of the views and tables
				m_TablesDataTable = cn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, new object[] {null, null, null, null});
			}
			catch (System.Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
				status = false;
			}
			finally
			{
				// cn stays null when the constructor throws (OleDb is not implemented on Mono).
				if (cn != null)
				{
					cn.Close();
				}
			}
			return status;
		}

		// ************************************************************
		// Step 3: Obtain the Column Schema for the selected table using our connection string.
		
		public DataTable BuildTableSchema(string ConnString, string TableName)
		{
			// Set our Connection string...
			m_ConnectString = ConnString;
			
			// Call the Datatable build function...
			if (!BuildTableSchema(TableName)) return null;
			return m_TableSchemaDataTable;
		}

		// get schema with just any supplied sql
		public DataTable BuildTableSchema(string ConnString, string Source, bool IsSQLStatement)
		{
			// set our Connection string...
			m_ConnectString = ConnString;
			
			// call the datatable build function...
			if (!BuildTableSchema(Source, IsSQLStatement)) return null;
			return m_TableSchemaDataTable;
		}

		/// <summary>
		/// sTableName is concatenated as is. Names with spaces or reserved words must arrive
		/// already quoted for the provider.
		/// </summary>
		public bool BuildTableSchema(string sTableName)
		{
			OleDbCommand cmd;
			OleDbConnection cn = null;
			OleDbDataReader reader = null;
			string sInput;
			bool ret = true;
			
			try
			{
				// create a sql statment, then open an ADO connection and then execute the initial Adodb recordset's cursor
				// then call the GetSchemaTable() procedure to retrieve the table's schema
				sInput = "SELECT * FROM ";
				sInput = sInput + sTableName;
				cn = new OleDbConnection(m_ConnectString);
				cn.Open();
				cmd = new OleDbCommand();
				cmd.Connection = cn;
				cmd.CommandText = sInput;
				// SchemaOnly returns column metadata without fetching rows, so even large tables
				// are cheap.
				reader = cmd.ExecuteReader(CommandBehavior.SchemaOnly);
				m_TableSchemaDataTable = reader.GetSchemaTable();
				reader.Close();
				cn.Close();
			}
			catch (System.Exception e) {
				m_ErrorMessage = e.Message;
				m_NativeError = -1;
				ret = false;
			}
			finally
			{
				try
				{
					// reader and cn are null when Open or ExecuteReader failed. The resulting
					// exceptions are swallowed here, and double Close on success is likewise
					// absorbed.
					reader.Close();
				}
				catch (System.Exception) {
				}
				try
				{
					cn.Close();
				}
				catch (System.Exception) {
				}
			}
			return ret;
		}
		
		// get schema with just any supplied sql
		public bool BuildTableSchema(string Source, bool IsSQLStatement)
		{
			OleDbCommand cmd;
			OleDbConnection cn = null;
			OleDbDataReader reader = null;
			string sInput;
			bool ret = true;
			
			try
			{
				// decide if were to create the sql statment or use what we've been given
				// then open an ADO connection and then execute the initial Adodb recordset's cursor
				// then call the GetSchemaTable() procedure to retrieve the table's schema
				if (IsSQLStatement)
				{
					// With IsSQLStatement the text runs as given. Otherwise it is wrapped as
					// SELECT * FROM Source.
					sInput = Source;
				}
				else
				{
					sInput = "SELECT * FROM ";
					sInput = sInput + Source;
				}
				cn = new OleDbConnection(m_ConnectString);
				cn.Open();
				cmd = new OleDbCommand();
				cmd.Connection = cn;
				cmd.CommandText = sInput;
				reader = cmd.ExecuteReader(CommandBehavior.SchemaOnly);
				m_TableSchemaDataTable = reader.GetSchemaTable();
				reader.Close();
				cn.Close();
			}
			catch (System.Exception e) {
				m_ErrorMessage = e.Message;
				m_NativeError = -1;
				ret = false;
			}
			finally
			{
				try
				{
					reader.Close();
				}
				catch (System.Exception) {
				}
				try
				{
					cn.Close();
				}
				catch (System.Exception) {
				}
			}
			return ret;
		}

		// ************************************************************
		// Run DDL
		// new method to run simple create index and create view queries!
		public bool RunDDL(string ConnectString, string Query, ref string ErrMsg)
		{
			int RecsAf;
			OleDbCommand cmd = null;
			OleDbConnection cn = null;
			string newline = "\r\n";
			ErrMsg = "";
			bool ret = true;
			
			try
			{
				cn = new OleDbConnection(ConnectString);
				cn.Open();
				cmd = new OleDbCommand(Query, cn);
				// The affected-row count is ignored. Success means only that no exception was
				// raised.
				RecsAf = cmd.ExecuteNonQuery();
			}
			catch (System.Exception e) {
				ret = false;
				if (e != null)
				{
					if (e.Message != null)
					{
						ErrMsg = e.Message;
					}
					if (e.InnerException != null)
					{
						ErrMsg = ErrMsg + newline + " [" + e.InnerException.Message + "]";
					}
					if (e.StackTrace != null)
					{
						ErrMsg = ErrMsg + newline + newline + e.StackTrace;
					}
				}
				// Also copies the message to ErrorMessage so callers using the property see it,
				// though without the inner message or stack.
				m_ErrorMessage = e.Message;
				m_NativeError = -1;
			}
			finally
			{
				if (!(cmd == null))
				{
					cmd = null;
				}
				try
				{
					if (!(cn == null))
					{
						cn.Close();
					}
				}
				catch (System.Exception) {
				}
				finally
				{
					cn = null;
				}
			}
			
			return ret;
		}

		// ************************************************************
		// ************************************************************
		// Obtain datatable for preview...
		public DataTable GetDataTable()
		{
			OleDbDataAdapter da = null;
			DataTable dtTable = null;
			
			try
			{
				// create the data set command
				
				// The adapter opens and closes its own connection during Fill.
				da = new OleDbDataAdapter(m_SqlStatement, m_ConnectString);
				// Loaded rows stay in the Added state instead of Unchanged.
				da.AcceptChangesDuringFill = false;
				dtTable = new DataTable();
				da.Fill(dtTable);
			}
			catch (System.Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
				dtTable = null;
			}
			finally
			{
				try
				{
					da = null;
				}
				catch (System.Exception) {
				}
			}
			return dtTable;
		}
	}
}
