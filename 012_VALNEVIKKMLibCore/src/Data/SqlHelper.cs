using System;
using System.Collections;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;

namespace VALNEVIK.KM.Lib.Core.Data
{
	/// <summary>
	/// Runs commands on SQL Server for DAC.
	/// </summary>
	public sealed class SqlHelper
	{
		private SqlHelper() { }

		/// <summary>
		/// Puts the parameters on the command; a null entry is skipped, a null input value is sent as DBNull.
		/// </summary>
		internal static void AttachParameters(SqlCommand command, SqlParameter[] commandParameters)
		{
			if (commandParameters == null) return;
			foreach (SqlParameter p in commandParameters)
			{
				if (p == null) continue;
				if ((p.Direction == ParameterDirection.InputOutput || p.Direction == ParameterDirection.Input) && p.Value == null)
					p.Value = DBNull.Value;
				command.Parameters.Add(p);
			}
		}

		internal static SqlCommand PrepareCommand(SqlConnection connection, SqlTransaction transaction, CommandType commandType, string commandText, SqlParameter[] commandParameters)
		{
			if (connection.State != ConnectionState.Open) connection.Open();
			SqlCommand cmd = new SqlCommand(commandText, connection, transaction);
			cmd.CommandType = commandType;
			AttachParameters(cmd, commandParameters);
			return cmd;
		}

		/// <summary>
		/// Opens a connection and returns a reader that closes it when the reader is closed.
		/// </summary>
		public static SqlDataReader ExecuteReader(string connectionString, CommandType commandType, string commandText, params SqlParameter[] commandParameters)
		{
			return ExecuteReader(connectionString, commandType, commandText, CommandBehavior.CloseConnection, commandParameters);
		}

		internal static SqlDataReader ExecuteReader(string connectionString, CommandType commandType, string commandText, CommandBehavior behavior, SqlParameter[] commandParameters)
		{
			SqlConnection cn = new SqlConnection(connectionString);
			try
			{
				SqlCommand cmd = PrepareCommand(cn, null, commandType, commandText, commandParameters);
				SqlDataReader reader = cmd.ExecuteReader(behavior);
				cmd.Parameters.Clear();
				return reader;
			}
			catch
			{
				cn.Close();
				throw;
			}
		}

		public static DataSet ExecuteDataset(string connectionString, CommandType commandType, string commandText, params SqlParameter[] commandParameters)
		{
			using (SqlConnection cn = new SqlConnection(connectionString))
			{
				return ExecuteDataset(cn, commandType, commandText, commandParameters);
			}
		}

		public static DataSet ExecuteDataset(SqlConnection connection, CommandType commandType, string commandText, params SqlParameter[] commandParameters)
		{
			return Fill(PrepareCommand(connection, null, commandType, commandText, commandParameters));
		}

		public static DataSet ExecuteDataset(SqlTransaction transaction, CommandType commandType, string commandText, params SqlParameter[] commandParameters)
		{
			return Fill(PrepareCommand(transaction.Connection, transaction, commandType, commandText, commandParameters));
		}

		private static DataSet Fill(SqlCommand cmd)
		{
			DataSet ds = new DataSet();
			using (SqlDataAdapter da = new SqlDataAdapter(cmd))
			{
				da.Fill(ds);
			}
			cmd.Parameters.Clear();
			return ds;
		}

		public static object ExecuteScalar(string connectionString, CommandType commandType, string commandText, params SqlParameter[] commandParameters)
		{
			using (SqlConnection cn = new SqlConnection(connectionString))
			{
				SqlCommand cmd = PrepareCommand(cn, null, commandType, commandText, commandParameters);
				object ret = cmd.ExecuteScalar();
				cmd.Parameters.Clear();
				return ret;
			}
		}
	}

	/// <summary>
	/// DAC's further calls: blob readers, filling the caller's DataSet, non-queries.
	/// </summary>
	public sealed class SqlHelperEx
	{
		private SqlHelperEx() { }

		/// <summary>
		/// A reader for large columns (read in sequence) that closes its connection when closed.
		/// </summary>
		public static SqlDataReader ExecuteBlobReader(string connectionString, CommandType commandType, string commandText, params SqlParameter[] commandParameters)
		{
			return SqlHelper.ExecuteReader(connectionString, commandType, commandText, CommandBehavior.SequentialAccess | CommandBehavior.CloseConnection, commandParameters);
		}

		/// <summary>
		/// Fills the stored procedure's first result into ds under strTableName.
		/// </summary>
		public static DataSet ExecuteDataset(DataSet ds, string strTableName, string connectionString, string spName, SqlParameter[] commandParameters)
		{
			return ExecuteDataset(ds, new DataTableMapping[] { new DataTableMapping("Table", strTableName) }, connectionString, spName, commandParameters);
		}

		/// <summary>
		/// Fills the stored procedure's results into ds, the tables named by the mappings (Table, Table1, ...).
		/// </summary>
		public static DataSet ExecuteDataset(DataSet ds, DataTableMapping[] dtm, string connectionString, string spName, SqlParameter[] commandParameters)
		{
			using (SqlConnection cn = new SqlConnection(connectionString))
			{
				SqlCommand cmd = SqlHelper.PrepareCommand(cn, null, CommandType.StoredProcedure, spName, commandParameters);
				using (SqlDataAdapter da = new SqlDataAdapter(cmd))
				{
					if (dtm != null) da.TableMappings.AddRange(dtm);
					da.Fill(ds);
				}
				cmd.Parameters.Clear();
			}
			return ds;
		}

		/// <summary>
		/// Runs a stored procedure, or SQL text when it holds several words or statements (;).
		/// </summary>
		public static int ExecuteNonQuery(SqlTransaction transaction, string spName, SqlParameter[] commandParameters)
		{
			return NonQuery(transaction.Connection, transaction, spName, commandParameters);
		}

		public static int ExecuteNonQuery(string connectionString, string spName, SqlParameter[] commandParameters)
		{
			using (SqlConnection cn = new SqlConnection(connectionString))
			{
				return NonQuery(cn, null, spName, commandParameters);
			}
		}

		private static int NonQuery(SqlConnection cn, SqlTransaction t, string text, SqlParameter[] commandParameters)
		{
			string s = text.Trim();
			CommandType type = s.IndexOf(';') < 0 && s.IndexOfAny(new char[] { ' ', '\t', '\r', '\n' }) < 0 ? CommandType.StoredProcedure : CommandType.Text;
			SqlCommand cmd = SqlHelper.PrepareCommand(cn, t, type, s, commandParameters);
			int n = cmd.ExecuteNonQuery();
			cmd.Parameters.Clear();
			return n;
		}
	}

	/// <summary>
	/// Caches the parameters that SQL Server reports for a stored procedure or function.
	/// </summary>
	public sealed class SqlHelperParameterCache
	{
		private static Hashtable paramCache = Hashtable.Synchronized(new Hashtable());

		private SqlHelperParameterCache() { }

		public static SqlParameter[] GetSpParameterSet(string connectionString, string spName)
		{
			return GetSpParameterSet(connectionString, spName, false);
		}

		/// <summary>
		/// Returns copies of the cached parameters, the return value parameter kept only when asked for.
		/// </summary>
		public static SqlParameter[] GetSpParameterSet(string connectionString, string spName, bool includeReturnValueParameter)
		{
			string key = connectionString + ":" + spName + (includeReturnValueParameter ? ":include ReturnValue Parameter" : "");
			SqlParameter[] cached = (SqlParameter[])paramCache[key];
			if (cached == null)
			{
				using (SqlConnection cn = new SqlConnection(connectionString))
				{
					SqlCommand cmd = new SqlCommand(spName, cn);
					cmd.CommandType = CommandType.StoredProcedure;
					cn.Open();
					SqlCommandBuilder.DeriveParameters(cmd);
					if (!includeReturnValueParameter && cmd.Parameters.Count > 0 && cmd.Parameters[0].Direction == ParameterDirection.ReturnValue)
						cmd.Parameters.RemoveAt(0);
					cached = new SqlParameter[cmd.Parameters.Count];
					cmd.Parameters.CopyTo(cached, 0);
					cmd.Parameters.Clear();
				}
				paramCache[key] = cached;
			}
			SqlParameter[] ret = new SqlParameter[cached.Length];
			for (int i = 0; i < cached.Length; i++)
				ret[i] = (SqlParameter)((ICloneable)cached[i]).Clone();
			return ret;
		}
	}
}
