// Stands in for the Access/Jet OLE DB engine (System.Data.OleDb with Provider=Microsoft.Jet.OLEDB.4.0),
// which Mono lacks and which doesn't exist off Windows. The .mdb file named by the Jet connection
// string is a SQLite database here; the callers' Jet SQL is run as given, translated inside.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace JetOleDb
{
    public class OleDbConnection
    {
        static OleDbConnection() { SqliteFunction.RegisterFunction(typeof(LCase)); }

        internal readonly SqliteConnection Inner;

        public OleDbConnection(string connectionString)
        {
            // Jet opens only an existing file; ADOX creates it.
            Inner = new SqliteConnection("Data Source=" + FilePath(connectionString) + ";FailIfMissing=True");
        }

        internal static string FilePath(string connectionString)
        {
            // Only "Data Source" counts; Provider and Persist Security Info are Jet's own.
            string file = null;
            foreach (var part in connectionString.Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq > 0 && part.Substring(0, eq).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase))
                    file = part.Substring(eq + 1).Trim();
            }
            return Path.DirectorySeparatorChar == '/' ? file?.Replace('\\', '/') : file;
        }

        // Mono's WCF client leaves a completed TransactionScope on the thread that opened its channel
        // (the SCM calls), and SQLite's Open then throws on reading Transaction.Current; Jet takes
        // part in no ambient transaction, so the open suppresses it.
        public void Open() { using (new System.Transactions.TransactionScope(System.Transactions.TransactionScopeOption.Suppress)) Inner.Open(); }
        public void Close() { Inner.Close(); }
    }

    public class OleDbCommand
    {
        static readonly Regex Counter = new Regex(@"\bCOUNTER\b", RegexOptions.IgnoreCase);
        static readonly Regex Text = new Regex(@"\bTEXT\s*\(\s*\d+\s*\)", RegexOptions.IgnoreCase);
        SqliteCommand inner;

        public OleDbCommand() { Parameters = new OleDbParameterCollection(); }
        public OleDbCommand(string cmdText, OleDbConnection connection) : this() { CommandText = cmdText; Connection = connection; }

        public string CommandText { get; set; }
        public OleDbConnection Connection { get; set; }
        public OleDbParameterCollection Parameters { get; private set; }

        public OleDbDataReader ExecuteReader() { return new OleDbDataReader(Prepare().ExecuteReader()); }
        public int ExecuteNonQuery() { return Prepare().ExecuteNonQuery(); }
        public void Dispose() { inner?.Dispose(); }

        SqliteCommand Prepare()
        {
            string sql = CommandText;
            // Jet's autonumber column type, which SQLite numbers itself; Jet compares text ignoring case.
            if (sql.TrimStart().StartsWith("CREATE TABLE", StringComparison.OrdinalIgnoreCase))
                sql = Text.Replace(Counter.Replace(sql, "INTEGER PRIMARY KEY AUTOINCREMENT"), "$0 COLLATE NOCASE");
            inner?.Dispose();
            inner = new SqliteCommand(sql, Connection.Inner);
            // OLE DB binds "?" markers by position; the parameter names are ignored.
            foreach (var value in Parameters.Values) inner.Parameters.Add(new SqliteParameter { Value = value });
            return inner;
        }
    }

    public class OleDbParameterCollection
    {
        internal readonly List<object> Values = new List<object>();
        public void AddWithValue(string parameterName, object value) { Values.Add(value ?? DBNull.Value); }
        public void Clear() { Values.Clear(); }
    }

    public class OleDbDataReader
    {
        readonly SqliteDataReader inner;
        internal OleDbDataReader(SqliteDataReader reader) { inner = reader; }
        public bool Read() { return inner.Read(); }
        public void Close() { inner.Close(); }
        public object this[int ordinal] { get { return inner[ordinal]; } }
        public object this[string name] { get { return inner[name]; } }
    }

    public class OleDbDataAdapter { }

    // Jet SQL's LCASE(text).
    [SqliteFunction(Name = "LCASE", Arguments = 1, FuncType = FunctionType.Scalar)]
    class LCase : SqliteFunction
    {
        public override object Invoke(object[] args) { return args[0] is string s ? s.ToLower() : args[0]; }
    }
}
