using System;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Text;

namespace VALNEVIK.KM.Lib.Core.Data
{
	/// <summary>
	/// Collection of routines for accessing data from the database
	/// </summary>
	public class DAC
	{
		#region Public Delegates

		/// <summary>
		/// Called with the open reader; whatever it returns is passed back by ExecSPReader and
		/// ExecSPBlobReader. The reader is closed as soon as the callback returns, so the callback
		/// must finish reading and must not keep the reader.
		/// </summary>
		public delegate object DACReaderCallback(SqlDataReader reader);
		/// <summary>
		/// Called inside an open transaction. A normal return commits it and any exception rolls it
		/// back. The transaction and its connection are closed afterwards, so the callback must not
		/// keep either of them.
		/// </summary>
		public delegate object DACTransactionCallback(SqlTransaction transaction, object objParam);

		#endregion Public Delegates

		#region Accessing data from the database

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="callback">The callback.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SPReader.</exception>
		/// <exception cref="DACException">DataReader is null.</exception>
		public static object ExecSPReader(DACReaderCallback callback, string connectionString, string strSProcName, SqlParameter[] param)
		{
			// Only the procedure name is logged, never the parameter values.
			ValnevikLog.Debug("ExecSPReader: " + strSProcName);
			SqlDataReader reader = null;
			object objRet = null;

			try
			{
				// A null or empty array takes the overload without parameters, so an empty array
				// and no array behave the same.
				if (param != null && param.Length > 0)
				{
					reader = SqlHelper.ExecuteReader(DecryptConnectionString(connectionString), CommandType.StoredProcedure, strSProcName, param);
				}
				else
				{
					reader = SqlHelper.ExecuteReader(DecryptConnectionString(connectionString), CommandType.StoredProcedure, strSProcName);
				}

				// A null reader is treated as an error rather than handed to the callback.
				if (reader == null)
					throw new DACException("DataReader is null.");

				// A missing callback is only logged. The procedure still runs and the method
				// returns null.
				if (callback == null)
				{
					ValnevikLog.Warn("DACReaderCallback is null.");
				}
				else
				{
					// The callback runs inside the try, so a SqlException it throws while reading
					// is also wrapped in a DACException.
					objRet = callback(reader);
				}
			}
			catch (SqlException exc)
			{
				ValnevikLog.Debug(exc);
				throw new DACException("Error executing SPReader.", exc);
			}
			finally
			{
				// The reader is closed here whether the callback succeeded or threw, so nothing
				// returned by the callback may still depend on it.
				if (reader != null && !reader.IsClosed)
				{
					reader.Close();
				}
			}

			return objRet;
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="callback">The callback.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SPReader.</exception>
		/// <exception cref="DACException">DataReader is null.</exception>
		public static object ExecSPReader(DACReaderCallback callback, string connectionString, string strSProcName, SqlParameter param)
		{
			// The single parameter is wrapped in a one-element array. A null argument therefore
			// becomes an array of length 1 that holds null, which does not count as empty in the
			// length check of the array overload.
			return ExecSPReader(callback, connectionString, strSProcName, new SqlParameter[]{param});
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="callback">The callback.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SPReader.</exception>
		/// <exception cref="DACException">DataReader is null.</exception>
		public static object ExecSPReader(DACReaderCallback callback, string connectionString, string strSProcName)
		{
			// A typed null local makes the call resolve to the array overload instead of the
			// single-parameter one.
			SqlParameter[] param = null;
			return ExecSPReader(callback, connectionString, strSProcName, param);
		}
		
		
		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="callback">The callback.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SPBlobReader.</exception>
		/// <exception cref="DACException">DataReader is null.</exception>
		public static object ExecSPBlobReader(DACReaderCallback callback, string connectionString, string strSProcName, SqlParameter[] param)
		{
			// This mirrors ExecSPReader, but the reader comes from ExecuteBlobReader. Closing and
			// error handling follow the same rules.
			ValnevikLog.Debug("ExecSPBlobReader: " + strSProcName);
			SqlDataReader reader = null;
			object objRet = null;

			try
			{
				if (param != null && param.Length > 0)
				{
					reader = SqlHelperEx.ExecuteBlobReader(DecryptConnectionString(connectionString), CommandType.StoredProcedure, strSProcName, param);
				}
				else
				{
					reader = SqlHelperEx.ExecuteBlobReader(DecryptConnectionString(connectionString), CommandType.StoredProcedure, strSProcName);
				}

				if (reader == null)
					throw new DACException("DataReader is null.");

				if (callback == null)
				{
					ValnevikLog.Warn("DACReaderCallback is null.");
				}
				else
				{
					objRet = callback(reader);
				}
			}
			catch (SqlException exc)
			{
				ValnevikLog.Debug(exc);
				throw new DACException("Error executing SPBlobReader.", exc);
			}
			finally
			{
				if (reader != null && !reader.IsClosed)
				{
					reader.Close();
				}
			}

			return objRet;
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="callback">The callback.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SPBlobReader.</exception>
		/// <exception cref="DACException">DataReader is null.</exception>
		public static object ExecSPBlobReader(DACReaderCallback callback, string connectionString, string strSProcName, SqlParameter param)
		{
			return ExecSPBlobReader(callback, connectionString, strSProcName, new SqlParameter[]{param});
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="callback">The callback.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SPBlobReader.</exception>
		/// <exception cref="DACException">DataReader is null.</exception>
		public static object ExecSPBlobReader(DACReaderCallback callback, string connectionString, string strSProcName)
		{
			// The cast selects the array overload. A bare null would be ambiguous between the two
			// overloads.
			return ExecSPBlobReader(callback, connectionString, strSProcName, (SqlParameter[])null);
		}

		/// <summary>
		/// Executes the sp and returns the result as a DataSet.
		/// </summary>
		/// <returns>
        /// System.Data.DataSet
        /// </returns>
		/// <param name="connectionString"></param>
		/// <param name="strSProcName"></param>
		/// <param name="param"></param>
		public static DataSet ExecSP(string connectionString, string strSProcName, SqlParameter[] param) 
		{
			ValnevikLog.Debug("ExecSP: " + strSProcName);
			
			try
			{
				// With no parameters the helper is called without a parameter array. It never
				// receives an empty one.
				if (param != null && param.Length > 0) 
				{
					return SqlHelper.ExecuteDataset(DecryptConnectionString(connectionString), CommandType.StoredProcedure, strSProcName, param);
				}

				return SqlHelper.ExecuteDataset(DecryptConnectionString(connectionString), CommandType.StoredProcedure, strSProcName);
			}
			catch (SqlException exc)
			{
				// Failures are logged at Error level here, while the reader methods log them at
				// Debug level.
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SP.", exc);
			}
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		public static DataSet ExecSP(string connectionString, string strSProcName, SqlParameter param) 
		{
			return ExecSP(connectionString, strSProcName, new SqlParameter[]{param});
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		public static DataSet ExecSP(string connectionString, string strSProcName) 
		{
			SqlParameter[] param = null;
			return ExecSP(connectionString, strSProcName, param);
		}

		/// <summary>
		/// ExecSP
		/// </summary>
		/// <param name="ds"></param>
		/// <param name="strTableName"></param>
		/// <param name="connectionString"></param>
		/// <param name="strSProcName"></param>
		/// <param name="param"></param>
		/// <returns></returns>
		public static DataSet ExecSP(DataSet ds, string strTableName, string connectionString, string strSProcName, SqlParameter[] param) 
		{
			ValnevikLog.Debug("ExecSP (dataset): " + strSProcName);
			
			try
			{
				// Unlike ExecSP with a connection string, this helper is always given an array and
				// receives an empty array in place of null. The same holds for the
				// DataTableMapping overload.
				if (param != null && param.Length > 0) 
				{
					// Rows are filled into the caller's DataSet under strTableName, and that
					// DataSet is returned.
					return SqlHelperEx.ExecuteDataset(ds, strTableName, DecryptConnectionString(connectionString), strSProcName, param);
				}
				else
				{
					return SqlHelperEx.ExecuteDataset(ds, strTableName, DecryptConnectionString(connectionString), strSProcName, new SqlParameter[]{});
				}
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SP.", exc);
			}
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="ds">The ds.</param>
		/// <param name="strTableName">Name of the STR table.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		public static DataSet ExecSP(DataSet ds, string strTableName, string connectionString, string strSProcName, SqlParameter param) 
		{
			return ExecSP(ds, strTableName, connectionString, strSProcName, new SqlParameter[]{param});
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="ds">The ds.</param>
		/// <param name="strTableName">Name of the STR table.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		public static DataSet ExecSP(DataSet ds, string strTableName, string connectionString, string strSProcName) 
		{
			SqlParameter[] param = null;
			return ExecSP(ds, strTableName, connectionString, strSProcName, param);
		}

		/// <summary>
		/// ExecSP
		/// </summary>
		/// <param name="ds"></param>
		/// <param name="dtm"></param>
		/// <param name="connectionString"></param>
		/// <param name="strSProcName"></param>
		/// <param name="param"></param>
		/// <returns></returns>
		public static DataSet ExecSP(DataSet ds, DataTableMapping[] dtm, string connectionString, string strSProcName, SqlParameter[] param) 
		{
			ValnevikLog.Debug("ExecSP (dataset): " + strSProcName);
			
			try
			{
				if (param != null && param.Length > 0) 
				{
					// The mappings in dtm decide which result set goes into which table of the
					// caller's DataSet.
					return SqlHelperEx.ExecuteDataset(ds, dtm, DecryptConnectionString(connectionString), strSProcName, param);
				}
				else
				{
					return SqlHelperEx.ExecuteDataset(ds, dtm, DecryptConnectionString(connectionString), strSProcName, new SqlParameter[]{});
				}
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SP.", exc);
			}
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="ds">The ds.</param>
		/// <param name="dtm">The DTM.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		public static DataSet ExecSP(DataSet ds, DataTableMapping[] dtm, string connectionString, string strSProcName, SqlParameter param) 
		{
			return ExecSP(ds, dtm, connectionString, strSProcName, new SqlParameter[]{param});
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="ds">The ds.</param>
		/// <param name="dtm">The DTM.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		public static DataSet ExecSP(DataSet ds, DataTableMapping[] dtm, string connectionString, string strSProcName) 
		{
			SqlParameter[] param = null;
			return ExecSP(ds, dtm, connectionString, strSProcName, param);
		}

		/// <summary>
		/// Executes the sp scalar.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		/// <exception cref="DACException"></exception>
		public static object ExecSPScalar(string connectionString, string strSProcName, SqlParameter[] param)
		{
			ValnevikLog.Debug("ExecSPScalar: " + strSProcName);
			try
			{
				// The method returns whatever the helper returns for the first column of the first
				// row. That can be null or DBNull, and the caller must check for both.
				if(param != null && param.Length > 0)
					return SqlHelper.ExecuteScalar(DecryptConnectionString(connectionString), CommandType.StoredProcedure, strSProcName, param);

				return SqlHelper.ExecuteScalar(DecryptConnectionString(connectionString), CommandType.StoredProcedure, strSProcName);
			}
			catch(SqlException exc)
			{
				ValnevikLog.Warn("ExecSPScalar: " + strSProcName + ": " + exc);
				// The database message becomes the DACException message, so callers see the server
				// text directly.
				throw new DACException(exc.Message, exc);
			}
		}

		/// <summary>
		/// Executes the sp scalar.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		public static object ExecSPScalar(string connectionString, string strSProcName, SqlParameter param)
		{
			return ExecSPScalar(connectionString, strSProcName, new SqlParameter[]{param});
		}

		/// <summary>
		/// Executes the sp scalar.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		public static object ExecSPScalar(string connectionString, string strSProcName)
		{
			SqlParameter[] param = null;
			return ExecSPScalar(connectionString, strSProcName, param);
		}

		/// <summary>
		/// Executes the SQL.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSQL">The STR SQL.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SQL.</exception>
		public static DataSet ExecSQL(string connectionString, string strSQL)
		{
			// The full SQL text is written to the debug log. The statement must be complete text,
			// since this overload takes no parameters.
			ValnevikLog.Debug("ExecSQL: " + strSQL);
			try
			{
				return SqlHelper.ExecuteDataset(DecryptConnectionString(connectionString), CommandType.Text, strSQL);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SQL.", exc);
			}
		}

		/// <summary>
		/// Executes the SQL.
		/// </summary>
		/// <param name="cnn">The connection.</param>
		/// <param name="strSQL">The STR SQL.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SQL.</exception>
		public static DataSet ExecSQL(SqlConnection cnn, string strSQL)
		{
			ValnevikLog.Debug("ExecSQL: " + strSQL);
			try
			{
				// This uses a connection the caller already owns. Opening and closing it is left
				// to the caller.
				return SqlHelper.ExecuteDataset(cnn, CommandType.Text, strSQL);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SQL.", exc);
			}
		}

		/// <summary>
		/// Creates the connection.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <returns></returns>
		public static SqlConnection CreateConnection(string connectionString)
		{
            // The connection is returned unopened. The caller must open it and dispose of it.
            return new SqlConnection(DecryptConnectionString(connectionString));
		}

		#endregion Accessing data from the database

		#region Execute transaction

		/// <summary>
		/// Executes the transaction.
		/// </summary>
		/// <param name="callback">The callback.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Transaction failed.</exception>
		public static object ExecTransaction(DACTransactionCallback callback, string connectionString)
		{
			// The callback receives null as its parameter.
			return ExecTransaction(callback, null, connectionString);
		}

		/// <summary>
		/// Executes the transaction.
		/// </summary>
		/// <param name="callback">The callback.</param>
		/// <param name="objCallbackParam">The obj callback param.</param>
		/// <param name="connectionString">The connection string.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Transaction failed.</exception>
		public static object ExecTransaction(DACTransactionCallback callback, object objCallbackParam, string connectionString)
		{
			SqlConnection cn = null;
			SqlTransaction t = null;
			object objRet = null;

			try 
			{
				cn = new SqlConnection(DecryptConnectionString(connectionString));
				// The connection opens before the transaction begins. Any failure from this point
				// on is wrapped in a DACException.
				cn.Open();
				t = cn.BeginTransaction();

				// With a null callback an empty transaction is committed and null is returned.
				if(callback != null)
				{
					objRet = callback(t, objCallbackParam);
				}

				// The commit happens only after the callback returns normally, so a partial
				// callback never commits.
				t.Commit();
			}
			catch (Exception x)
			{
				ValnevikLog.Debug("ExecTransaction failed: " + x);
				// t is null when opening or BeginTransaction failed, and then there is nothing to
				// roll back. If Rollback itself throws, that exception replaces the wrapped one.
				if(t != null)
				{
					t.Rollback();
				}

				throw new DACException("Transaction failed.", x);
			}
			finally 
			{
				// This runs on success and failure alike, so the connection is never left open by
				// this method.
				if (cn != null)
					cn.Close();
			}

			return objRet;
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="transaction">The transaction.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SP.</exception>
		public static DataSet ExecSP(SqlTransaction transaction, string strSProcName, SqlParameter[] param) 
		{
			ValnevikLog.Debug("ExecSP (transactional): " + strSProcName);
			
			try
			{
				// Commands use the transaction's connection, so they run inside the caller's
				// transaction and the caller decides whether to commit.
				if (param != null && param.Length > 0) 
				{
					return SqlHelper.ExecuteDataset(transaction, CommandType.StoredProcedure, strSProcName, param);
				}
				else
				{
					return SqlHelper.ExecuteDataset(transaction, CommandType.StoredProcedure, strSProcName);
				}
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SP.", exc);
			}
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="transaction">The transaction.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		public static DataSet ExecSP(SqlTransaction transaction, string strSProcName, SqlParameter param) 
		{
			return ExecSP(transaction, strSProcName, new SqlParameter[]{param});
		}

		/// <summary>
		/// Executes the sp.
		/// </summary>
		/// <param name="transaction">The transaction.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		public static DataSet ExecSP(SqlTransaction transaction, string strSProcName) 
		{
			SqlParameter[] param = null;
			return ExecSP(transaction, strSProcName, param);
		}

		/// <summary>
		/// Executes the SQL.
		/// </summary>
		/// <param name="transaction">The transaction.</param>
		/// <param name="strSQL">The STR SQL.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SQL.</exception>
		public static DataSet ExecSQL(SqlTransaction transaction, string strSQL)
		{
			ValnevikLog.Debug("ExecSQL (transactional): " + strSQL);
			try
			{
				return SqlHelper.ExecuteDataset(transaction, CommandType.Text, strSQL);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SQL.", exc);
			}
		}

		#endregion Execute transaction

		#region ExecNonQuery

		/// <summary>
		/// Executes the SP.
		/// This method also support multipe SQL syntax (;).
		/// </summary>
		/// <param name="transaction">The transaction.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing Non query.</exception>
		public static int ExecNonQuery(SqlTransaction transaction, string strSProcName, SqlParameter[] param) 
		{
			ValnevikLog.Debug("ExecNonQuery (transactional): " + strSProcName);
			
			try
			{
				// param may be null or contain null. The helper receives it unchanged, with no
				// length check here.
				return SqlHelperEx.ExecuteNonQuery(transaction, strSProcName, param);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing Non query.", exc);
			}
		}

		/// <summary>
		/// Executes the SP.
		/// 
		/// This method also support multipe SQL syntax (;).
		/// </summary>
		/// <param name="transaction">The transaction.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		public static int ExecNonQuery(SqlTransaction transaction, string strSProcName, SqlParameter param) 
		{
			return ExecNonQuery(transaction, strSProcName, new SqlParameter[]{param});
		}

		/// <summary>
		/// Executes the SP.
		/// 
		/// This method also support multipe SQL syntax (;).
		/// </summary>
		/// <param name="transaction">The transaction.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		public static int ExecNonQuery(SqlTransaction transaction, string strSProcName) 
		{
			SqlParameter[] param = null;
			return ExecNonQuery(transaction, strSProcName, param);
		}

		/// <summary>
		/// Executes the SP.
		/// 
		/// This method also support multipe SQL syntax (;).
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <param name="param">The param.</param>
		/// <returns></returns>
		/// <exception cref="DACException">Error executing SP.</exception>
		public static int ExecNonQuery(string connectionString, string strSProcName, SqlParameter[] param) 
		{
			ValnevikLog.Debug("ExecNonQuery: " + strSProcName);
			
			try
			{
				return SqlHelperEx.ExecuteNonQuery(DecryptConnectionString(connectionString), strSProcName, param);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SP.", exc);
			}
		}

		/// <summary>
		/// Executes the SP.
		/// 
		/// This method also support multipe SQL syntax (;).
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="strSProcName">Name of the STR S proc.</param>
		/// <returns></returns>
		public static int ExecNonQuery(string connectionString, string strSProcName) 
		{
			// This is the same as the array overload with null. The cast picks the array form of
			// the helper.
			ValnevikLog.Debug("ExecNonQuery: " + strSProcName);
			
			try
			{
				// The cast is needed because a bare null would not choose between the helper's
				// overloads.
				return SqlHelperEx.ExecuteNonQuery(DecryptConnectionString(connectionString), strSProcName, (SqlParameter[])null);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException("Error executing SP.", exc);
			}
		}

		#endregion ExecNonQuery

		#region Get specific data type from database cursor

		/// <summary>
		/// Gets the STR value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <param name="defaultValue">The default value.</param>
		/// <returns></returns>
		/// <exception cref="DACException"></exception>
		public static string GetStringValue(SqlDataReader reader, int column, string defaultValue)
		{
			// A null reader returns the default instead of throwing, as do a DBNull value and, in
			// the sibling readers, a null reader.
			if(reader == null)
				return defaultValue;

			try
			{
				// Only a database NULL maps to the default. A value of the wrong type makes
				// GetString throw InvalidCastException, which is not a SqlException and so is not
				// wrapped.
				if(reader.IsDBNull(column))
				{
					return defaultValue;
				}

				return reader.GetString(column);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error(exc);
				throw new DACException(exc.Message, exc);
			}
		}

		/// <summary>
		/// Gets the STR value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <returns></returns>
		public static string GetStringValue(SqlDataReader reader, int column)
		{
			// An empty string is returned for a NULL column.
			return GetStringValue(reader, column, "");
		}

		/// <summary>
		/// Gets the boolean value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <param name="blnDefaultValue">if set to <c>true</c> [BLN default value].</param>
		/// <returns></returns>
		/// <exception cref="DACException"></exception>
		public static bool GetBooleanValue(SqlDataReader reader, int column, bool blnDefaultValue)
		{
			// The default is kept for a null reader and for DBNull. Only a non-NULL column
			// replaces it.
			bool blnRet = blnDefaultValue;

			if(reader != null)
			{
				try
				{
					if(!reader.IsDBNull(column))
					{
						blnRet =  reader.GetBoolean(column);
					}
				}
				catch (SqlException exc)
				{
					// The column index and the full exception text go into the DACException
					// message.
					string strMsg = "GetBooleanValue: column=" + column + ": " + exc;
					ValnevikLog.Debug(strMsg);
					throw new DACException(strMsg, exc);
				}
			}

			return blnRet;
		}

		/// <summary>
		/// Gets the boolean value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <returns></returns>
		public static bool GetBooleanValue(SqlDataReader reader, int column) 
		{
			return GetBooleanValue(reader, column, false);
		}

		/// <summary>
		/// Gets the int32 value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <param name="defaultValue">The default value.</param>
		/// <returns></returns>
		/// <exception cref="DACException"></exception>
		public static int GetInt32Value(SqlDataReader reader, int column, int defaultValue)
		{
			if(reader == null)
				return defaultValue;

			try
			{
				if(reader.IsDBNull(column))
				{
					return defaultValue;
				}

				// GetInt32 does not convert. A bigint, smallint or decimal column throws
				// InvalidCastException instead of returning the default.
				return reader.GetInt32(column);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Debug("GetInt32Value: column=" + column + ": " + exc);
				throw new DACException(exc.Message, exc);
			}
		}

		/// <summary>
		/// Gets the int32 value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <returns></returns>
		public static int GetInt32Value(SqlDataReader reader, int column) 
		{
			return GetInt32Value(reader, column, 0);
		}

		/// <summary>
		/// Gets the double value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <param name="defaultValue">The default value.</param>
		/// <returns></returns>
		public static double GetDoubleValue(SqlDataReader reader, int column, double defaultValue)
		{
			if(reader == null)
				return defaultValue;

			try
			{
				if(reader.IsDBNull(column))
				{
					return defaultValue;
				}

				// GetDouble expects a float column. A real or decimal column throws
				// InvalidCastException.
				return reader.GetDouble(column);
			}
			catch (SqlException exc)
			{
				// The log label reads GetFloatValue although this method reads a double.
				ValnevikLog.Debug("GetFloatValue: column=" + column + ": " + exc);
				throw new DACException(exc.Message, exc);
			}
		}

		/// <summary>
		/// Gets the double value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <returns></returns>
		public static double GetDoubleValue(SqlDataReader reader, int column) 
		{
			return GetDoubleValue(reader, column, 0.0);
		}

		/// <summary>
		/// Gets the decimal value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <returns></returns>
		public static decimal GetDecimalValue(SqlDataReader reader, int column)
		{
			// The default for a NULL column is zero.
			return GetDecimalValue(reader, column, 0.0M);
		}

		/// <summary>
		/// Gets the decimal value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <param name="defaultValue">The default value.</param>
		/// <returns></returns>
		/// <exception cref="DACException"></exception>
		public static decimal GetDecimalValue(SqlDataReader reader, int column, decimal defaultValue)
		{
			if(reader == null)
				return defaultValue;

			try
			{
				if(reader.IsDBNull(column))
				{
					return defaultValue;
				}

				return reader.GetDecimal(column);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Debug("GetDecimalValue: column=" + column + ": " + exc);
				throw new DACException(exc.Message, exc);
			}
		}

		/// <summary>
		/// Gets the date time value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <param name="defaultValue">The default value.</param>
		/// <returns></returns>
		/// <exception cref="DACException"></exception>
		public static DateTime GetDateTimeValue(SqlDataReader reader, int column, DateTime defaultValue)
		{
			if(reader == null)
				return defaultValue;

			try
			{
				if(reader.IsDBNull(column))
				{
					return defaultValue;
				}

				return reader.GetDateTime(column);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Debug("GetDateTimeValue: column=" + column + ": " + exc);
				throw new DACException(exc.Message, exc);
			}
		}

		/// <summary>
		/// Gets the date time value.
		/// </summary>
		/// <param name="reader">The reader.</param>
		/// <param name="column">The column.</param>
		/// <returns></returns>
		public static DateTime GetDateTimeValue(SqlDataReader reader, int column)
		{
			// DateTime.MinValue marks a NULL column. Callers have to compare against it rather
			// than against null.
			return GetDateTimeValue(reader, column, DateTime.MinValue);
		}

		#endregion Get specific data type from database cursor

		#region Helper methods

		/// <summary>
		/// Gets the sp parameter set.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="spName">Name of the sp.</param>
		/// <returns></returns>
		/// <exception cref="DACException"></exception>
		public static SqlParameter[] GetSpParameterSet(string connectionString, string spName)
		{
			string strDecryptedConnectionString = string.Empty;
			try
			{
				// The call sits inside the try, but only a SqlException from the parameter lookup
				// is wrapped.
				strDecryptedConnectionString = DecryptConnectionString(connectionString);
				return SqlHelperParameterCache.GetSpParameterSet(strDecryptedConnectionString, spName);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error("GetSpParameterSet failed.", exc);
				throw new DACException(exc.Message, exc);
			}
		}

		/// <summary>
		/// Gets the function parameter set.
		/// </summary>
		/// <param name="connectionString">The connection string.</param>
		/// <param name="functionName">Name of the function.</param>
		/// <returns></returns>
		/// <exception cref="DACException"></exception>
		public static SqlParameter[] GetFunctionParameterSet(string connectionString, string functionName)
		{
			string strDecryptedConnectionString = string.Empty;
			try
			{
				strDecryptedConnectionString = DecryptConnectionString(connectionString);
				// The extra true argument is what makes this a function lookup instead of a
				// procedure lookup. It uses the same cache as GetSpParameterSet.
				return SqlHelperParameterCache.GetSpParameterSet(strDecryptedConnectionString, functionName, true);
			}
			catch (SqlException exc)
			{
				ValnevikLog.Error("GetFunctionParameterSet failed.", exc);
				throw new DACException(exc.Message, exc);
			}
		}

		/// <summary>
		/// Decrypts the connection string.
		/// </summary>
		/// <param name="encryptedString">The encrypted string.</param>
		/// <returns></returns>
		private static string DecryptConnectionString(string encryptedString)
		{
		    // The string is returned unchanged. Every connection path in this class still goes
		    // through this method.
		    return encryptedString;
		}
		#endregion Helper methods
	}
}
