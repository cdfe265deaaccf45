using System;

using System.Data;
using System.Data.SqlClient;
using System.Data.OleDb;

namespace CROLEDB.CROLEDB
{
	/// <summary>
	/// SQL Server side of the helper. Errors are reported through ErrorCode and ErrorMessage, not
	/// exceptions.
	/// </summary>
	public class CRDataProviderHelper
	{
		
		// enums
		public enum SupportedProviderTypes
		{
			MSSQL,
			/// <summary>
			/// No method branches on ORCL, so choosing it makes BuildTablesDataTable a no-op that
			/// returns true.
			/// </summary>
			ORCL
		}
		
		// ************************************************************
		// ---- Private variables -----
		// ************************************************************
		
		
		private DataTable m_TablesDataTable;
		private DataTable m_TableSchemaDataTable;
		
		private string m_ConnectString;
		private SupportedProviderTypes m_ProviderType;
		private string m_SqlStatement; // SQL SELECT Statement
		
		
		// Native Error Trapping
		private int m_NativeError;
		private string m_ErrorMessage;
		
		// ************************************************************
		// ---- Public Properties ----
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
		// ---- SQLStatement Property
		
		public string SQLStatement
		{
			set
			{
				m_SqlStatement = value;
			}
			get
			{
				return m_SqlStatement;
			}
		}
		
		// ************************************************************
		// ---- ProviderType Property

		public SupportedProviderTypes ProviderType
		{
			set
			{
				m_ProviderType = value;
			}
			get
			{
				return m_ProviderType;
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
		// ---- TableSchema Read-Only Property
		
		public DataTable TableSchema
		{
			get
			{
				return m_TableSchemaDataTable;
			}
		}
		
		// ************************************************************
		// Constructors ...
		public CRDataProviderHelper(string ConnString)
		{
			m_ConnectString = ConnString;
			m_NativeError = 0;
			try
			{
				InitializeTables();
			}
			catch (Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
			}
		}

		// ************************************************************
		
		public CRDataProviderHelper(string ConnString, string SQLStatement)
		{
			m_ConnectString = ConnString;
			m_SqlStatement = SQLStatement;
			m_NativeError = 0;
			try
			{
				InitializeTables();
			}
			catch (Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
			}
		}

		// ************************************************************
		
		public CRDataProviderHelper()
		{
			m_NativeError = 0;
			try
			{
				// initialize our tables
				InitializeTables();
			}
			catch (Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
			}
		}
		
		// ************************************************************
		
		private void InitializeTables()
		{
			// This class keeps no provider table, so initialisation only resets the error code.
			m_NativeError = 0;
		}
		
		// ************************************************************
		// Step 2: Build a list of all the tables using our connection string.
		
		public bool BuildTablesDataTable(string ConnectStr, SupportedProviderTypes ProvType)
		{
			// set our property variables
			m_ConnectString = ConnectStr;
			m_ProviderType = ProvType;
			return BuildTablesDataTable();
		}
		
		/// <summary>
		/// Only opens and closes a connection to test it; m_TablesDataTable is never filled, so
		/// TablesDataTable stays null.
		/// </summary>
		public bool BuildTablesDataTable()
		{
			bool status = true;
			try
			{
				if (m_ProviderType == SupportedProviderTypes.MSSQL)
				{
					// Connect to the database using our ADO Data Link
					SqlConnection cn = new SqlConnection();
					cn.ConnectionString = m_ConnectString;
					cn.Open();
					cn.Close();
				}
			}
			catch (Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
				// Success leaves ErrorCode unchanged, so an earlier -1 persists. Check the return
				// value.
				status = false;
			}
			finally
			{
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

		
		// ************************************************************
		// BuildTableSchema() - Builds the Table Schema with a SQL Select Statement
		//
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
				reader = cmd.ExecuteReader(CommandBehavior.SchemaOnly);
				m_TableSchemaDataTable = reader.GetSchemaTable();
				reader.Close();
				cn.Close();
			}
			catch (Exception e) {
				m_ErrorMessage = e.Message;
				m_NativeError = -1;
				ret = false;
			}
			finally
			{
				try
				{
					// When Open failed these are null. The resulting exceptions are ignored.
					reader.Close();
				}
				catch (Exception) {
				}
				try
				{
					cn.Close();
				}
				catch (Exception) {
				}
			}
			return ret;
		}
		
		// ************************************************************
		// GetDataTable() - Replicates the CROLEDB
		//			   class' GetDataTable()
		//
		public DataTable GetDataTable()
		{
			SqlDataAdapter da = null;
			DataTable dtTable = null;
			
			try
			{
				// create the data set command
				
				da = new SqlDataAdapter(m_SqlStatement, m_ConnectString);
				// Filled rows keep the Added state rather than being accepted.
				da.AcceptChangesDuringFill = false;
				dtTable = new DataTable();
				da.Fill(dtTable);
				
			}
			catch (Exception excFailed) {
				m_ErrorMessage = excFailed.Message;
				m_NativeError = -1;
				// Null signals failure. Callers must check it, or read ErrorCode, before binding.
				dtTable = null;
			}
			finally
			{
				try
				{
					da = null;
				}
				catch (Exception) {
				}
			}
			return dtTable;
		}
	}
}
