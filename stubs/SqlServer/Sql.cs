// Stand-in for Microsoft SQL Server: runs T-SQL on SQLite. TSql holds all the T-SQL rewriting
// (one place: add a rule to TSql.Rules); stored procedures are code in a ProcedureRegistry
// (add one with registry.Add("name", call => call.Select("..."), "@param", ...), or in BuiltIn).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    public delegate void StoredProcedure(ProcCall call);

    public class ProcedureNotFoundException : Exception
    {
        public ProcedureNotFoundException(string name) : base("Could not find stored procedure '" + name + "'.") { }
    }

    public class ProcedureRegistry
    {
        private readonly Dictionary<string, KeyValuePair<StoredProcedure, string[]>> _procs =
            new Dictionary<string, KeyValuePair<StoredProcedure, string[]>>(StringComparer.OrdinalIgnoreCase);

        public ProcedureRegistry(bool builtIns) { if (builtIns) BuiltIn.AddTo(this); }

        /// <summary>parameterNames name the positional arguments of EXEC name a, b, ...</summary>
        public void Add(string name, StoredProcedure body, params string[] parameterNames)
        {
            _procs[name] = new KeyValuePair<StoredProcedure, string[]>(body, parameterNames);
        }

        internal KeyValuePair<StoredProcedure, string[]> Get(string name)
        {
            string n = name.Replace("[", "").Replace("]", "");
            n = n.Substring(n.LastIndexOf('.') + 1);
            KeyValuePair<StoredProcedure, string[]> p;
            if (!_procs.TryGetValue(n, out p)) throw new ProcedureNotFoundException(n);
            return p;
        }
    }

    /// <summary>The stored procedures every stand-in server starts with.</summary>
    public static class BuiltIn
    {
        public static void AddTo(ProcedureRegistry r)
        {
            // VALNEVIK DM (stubs/SqlServer/dm.sql): a login gives its EmployeeId; the task checks answer whether
            // one of the employee's groups has the DM task (a row read), or the employee the Central task (RETURN).
            r.Add("CTI_Login", c => c.Select("SELECT EmployeeId FROM Employee WHERE UserID = @UserID AND Password = @Password"), "@UserID", "@Password");
            r.Add("DM_pCheckTaskPermission", c => c.Select("SELECT CASE WHEN EXISTS (SELECT 1 FROM DM_TaskSecurity t INNER JOIN EmployeeGroups g ON g.GroupID = t.SecurityGroupID " +
                "WHERE t.TaskName = @taskName AND g.EmployeeID = @empId) THEN 1 ELSE 0 END"), "@taskName", "@empId", "@result");
            r.Add("CS_CheckPermission", c => c.ReturnValue = Convert.ToInt32(c.Scalar("SELECT COUNT(*) FROM CS_Permission WHERE Task = @Task AND EmployeeId = @EmployeeId")) > 0 ? 1 : 0,
                "@Task", "@EmployeeId");
        }
    }

    /// <summary>xml_exist(xml, xpath[, name, value]...): 1 when the XPath finds a node, sql:variable("@name") read as value.</summary>
    [SqliteFunction(Name = "xml_exist", Arguments = -1, FuncType = FunctionType.Scalar)]
    public class XmlExist : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            if (args[0] == null || args[0] is DBNull) return null;
            string xpath = (string)args[1];
            for (int i = 2; i + 1 < args.Length; i += 2)
            {
                string v = Convert.ToString(args[i + 1], CultureInfo.InvariantCulture);
                xpath = xpath.Replace("sql:variable(\"@" + args[i] + "\")", v.Contains("\"") ? "concat('" + v.Replace("'", "',\"'\",'") + "')" : "\"" + v + "\"");
            }
            var doc = new System.Xml.XmlDocument();
            doc.LoadXml(Convert.ToString(args[0]));
            return doc.SelectSingleNode(xpath) != null ? 1 : 0;
        }
    }

    /// <summary>What a stored procedure sees: its arguments, the database, and how to answer.</summary>
    public class ProcCall
    {
        internal readonly Executor X;
        internal readonly Dictionary<string, object> Outputs = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        internal ProcCall(Executor x) { X = x; }

        /// <summary>The arguments by name (without @); SQL run by this call sees them as @name.</summary>
        public IDictionary<string, object> Args { get { return X.Args; } }
        /// <summary>An argument's value, null when missing or NULL.</summary>
        public object this[string name]
        {
            get { object v; return X.Args.TryGetValue(name.TrimStart('@'), out v) && !(v is DBNull) ? v : null; }
        }
        /// <summary>The procedure's RETURN value.</summary>
        public int ReturnValue { get; set; }
        public void Output(string name, object value) { Outputs[name.TrimStart('@')] = value; }
        /// <summary>Runs T-SQL and sends its result sets to the client.</summary>
        public void Select(string sql) { X.Run(TSql.Rewrite(sql), true); }
        /// <summary>Runs T-SQL; the rows affected count toward the client's total.</summary>
        public int Execute(string sql) { return X.Run(TSql.Rewrite(sql), true); }
        public object Scalar(string sql)
        {
            using (var cmd = X.Command(TSql.Rewrite(sql))) { object v = cmd.ExecuteScalar(); return v is DBNull ? null : v; }
        }
    }

    internal class Executor
    {
        private readonly Session _s;
        internal readonly Dictionary<string, object> Args;
        private readonly bool _inProc;

        public Executor(Session s, Dictionary<string, object> args, bool inProc) { _s = s; Args = args; _inProc = inProc; }

        /// <summary>A batch: an EXEC of a procedure, or SQL text.</summary>
        public void Run(string tsql)
        {
            string name, result;
            List<KeyValuePair<string, object>> args;
            // DECLARE @v type and EXEC [@v =] name args lead the batch; what follows them is SQL text.
            while (true)
            {
                if (TSql.TryParseDeclare(ref tsql, Args)) continue;
                if (!TSql.TryParseExec(ref tsql, Args, out name, out args, out result)) break;
                var proc = _s.Server.Procedures.Get(name);
                var a = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                for (int i = 0; i < args.Count; i++)
                    a[args[i].Key ?? (i < proc.Value.Length ? proc.Value[i].TrimStart('@') : "" + (i + 1))] = args[i].Value;
                var call = new Executor(_s, a, true).Call(name);
                if (result != null) Args[result] = call.ReturnValue;
                _s.Out.Done(0xFE, Session.DoneMore, 0, 0);
            }
            if (tsql.Trim().Length > 0) Run(TSql.Rewrite(tsql), true);
        }

        public ProcCall Call(string name)
        {
            var call = new ProcCall(this);
            _s.Server.Procedures.Get(name).Key(call);
            _s.ReturnStatus(call.ReturnValue);
            return call;
        }

        internal SqliteCommand Command(string sql)
        {
            var cmd = new SqliteCommand(sql, _s.Db);
            foreach (var a in Args)
                if (Regex.IsMatch(sql, "@" + Regex.Escape(a.Key) + @"\b", RegexOptions.IgnoreCase))
                    cmd.Parameters.Add(new SqliteParameter("@" + a.Key, a.Value is bool ? ((bool)a.Value ? 1 : 0) : a.Value ?? DBNull.Value));
            return cmd;
        }

        /// <summary>Runs SQLite SQL, sends each result set, then the rows affected; returns them.</summary>
        public int Run(string sql, bool send)
        {
            byte done = _inProc ? (byte)0xFF : (byte)0xFD;
            int affected;
            using (var cmd = Command(sql))
            using (var rd = cmd.ExecuteReader())
            {
                do
                {
                    if (rd.FieldCount == 0) continue;
                    var names = new string[rd.FieldCount];
                    var rows = new List<object[]>();
                    while (rd.Read())
                    {
                        var row = new object[names.Length];
                        for (int i = 0; i < row.Length; i++) row[i] = rd.IsDBNull(i) ? null : rd.GetValue(i);
                        rows.Add(row);
                    }
                    var kinds = new ColumnKind[names.Length];
                    for (int i = 0; i < names.Length; i++) { names[i] = rd.GetName(i); kinds[i] = KindOf(rd.GetDataTypeName(i), rows, i); }
                    _s.ResultSet(names, kinds, rows);
                    _s.Out.Done(done, Session.DoneMore | Session.DoneCount, Session.CmdSelect, rows.Count);
                } while (rd.NextResult());
                affected = rd.RecordsAffected;
            }
            if (affected >= 0) _s.Out.Done(done, Session.DoneMore | Session.DoneCount, Session.CmdInsert, affected);
            return affected;
        }

        /// <summary>The declared type decides; an expression gets the type of its values (INT for integers that fit).</summary>
        internal static ColumnKind KindOf(string decl, List<object[]> rows, int col)
        {
            string d = (decl ?? "").ToUpperInvariant();
            bool fitsInt = true;
            Type t = null;
            foreach (var r in rows)
            {
                object v = r[col];
                if (v == null) continue;
                if (t == null) t = v.GetType();
                if ((v is long || v is int) && (Convert.ToInt64(v) > int.MaxValue || Convert.ToInt64(v) < int.MinValue)) fitsInt = false;
            }
            if (d.Contains("BIGINT")) return ColumnKind.Long;
            if (d.Contains("INT")) return fitsInt ? ColumnKind.Int : ColumnKind.Long;
            if (d.Contains("BIT") || d.Contains("BOOL")) return ColumnKind.Bool;
            if (d.Contains("UNIQUEIDENTIFIER") || d.Contains("GUID")) return ColumnKind.Guid;
            if (d.Contains("CHAR") || d.Contains("TEXT") || d.Contains("CLOB") || d.Contains("XML")) return ColumnKind.String;
            if (d.Contains("BLOB") || d.Contains("BINARY") || d.Contains("IMAGE")) return ColumnKind.Binary;
            if (d.Contains("REAL") || d.Contains("FLOA") || d.Contains("DOUB")) return ColumnKind.Double;
            if (d.Contains("DEC") || d.Contains("NUMERIC") || d.Contains("MONEY")) return ColumnKind.Decimal;
            if (d.Contains("DATE") || d.Contains("TIME")) return ColumnKind.DateTime;
            if (t == typeof(long) || t == typeof(int)) return fitsInt ? ColumnKind.Int : ColumnKind.Long;
            if (t == typeof(double) || t == typeof(float)) return ColumnKind.Double;
            if (t == typeof(decimal)) return ColumnKind.Decimal;
            if (t == typeof(bool)) return ColumnKind.Bool;
            if (t == typeof(DateTime)) return ColumnKind.DateTime;
            if (t == typeof(Guid)) return ColumnKind.Guid;
            if (t == typeof(byte[])) return ColumnKind.Binary;
            return ColumnKind.String;
        }
    }

    /// <summary>All T-SQL to SQLite rewriting. String literals are masked while the rules run (an empty
    /// one stays ''); each rule runs until it no longer changes the text, so nested calls are reached.</summary>
    public static class TSql
    {
        public static readonly List<KeyValuePair<Regex, MatchEvaluator>> Rules = new List<KeyValuePair<Regex, MatchEvaluator>>();
        /// <summary>A string literal (masked) or ''; a balanced argument (no comma outside parentheses).</summary>
        const string Lit = @"(?:\u0001\d+\u0001|'')", Arg = @"(?>[^(),]+|\((?<d>)|\)(?<-d>)|(?(d),|(?!)))+(?(d)(?!))";
        [ThreadStatic] static List<string> _lits;

        public static void Rule(string pattern, string replacement)
        {
            Rule(pattern, m => m.Result(replacement));
        }

        /// <summary>A rule whose evaluator may read the masked literals through Literal.</summary>
        public static void Rule(string pattern, MatchEvaluator evaluator)
        {
            Rules.Add(new KeyValuePair<Regex, MatchEvaluator>(new Regex(pattern, RegexOptions.IgnoreCase | RegexOptions.Singleline), evaluator));
        }

        /// <summary>The text of a masked literal \u0001n\u0001 while the rules run.</summary>
        public static string Literal(string masked) { return _lits[int.Parse(masked.Trim('\u0001'))]; }

        static TSql()
        {
            Rule(@"\[([^\]]*)\]", "\"$1\"");
            Rule(@"\bdbo\.", "");
            Rule(@"\bSET\s+NOCOUNT\s+(ON|OFF)\s*;?", "");
            Rule(@"\bGETDATE\s*\(\s*\)", "datetime('now','localtime')");
            Rule(@"(@@IDENTITY|\bSCOPE_IDENTITY\s*\(\s*\))", "last_insert_rowid()");
            Rule(@"\b(BEGIN|COMMIT|ROLLBACK)\s+TRAN\b", "$1 TRANSACTION");
            Rule(@"\bINT\s+IDENTITY\s*(\(\s*\d+\s*,\s*\d+\s*\))?\s+PRIMARY\s+KEY\b", "INTEGER PRIMARY KEY AUTOINCREMENT");
            // CONVERT(XML, x).exist('xpath'): xml_exist (XmlExist) with each sql:variable("@v") as 'v', @v.
            Rule(@"\bCONVERT\s*\(\s*XML\s*,\s*(" + Arg + @")\)\s*\.\s*exist\s*\(\s*(\u0001\d+\u0001)\s*\)", m =>
            {
                var vars = new StringBuilder();
                foreach (Match v in Regex.Matches(Literal(m.Groups[2].Value), @"sql:variable\(""@(\w+)""\)")) vars.Append(", '" + v.Groups[1].Value + "', @" + v.Groups[1].Value);
                return "xml_exist(" + m.Groups[1].Value + ", " + m.Groups[2].Value + vars + ")";
            });
            // CONVERT(DATETIME, 'dd/mm/yyyy', 103)
            Rule(@"\bCONVERT\s*\(\s*DATETIME\s*,\s*(" + Arg + @"),\s*103\s*\)", "datetime(substr($1,7,4)||'-'||substr($1,4,2)||'-'||substr($1,1,2))");
            Rule(@"\bCONVERT\s*\(\s*(?:n?(?:var)?char|n?text|xml)\s*(?:\(\s*(?:max|\d+)\s*\))?\s*,\s*(" + Arg + @")\)", "CAST($1 AS TEXT)");
            // ISNULL(CHARINDEX(..), '') <> '': the '' takes CHARINDEX's int type, so it is 0.
            Rule(@"\bISNULL\s*\(\s*(CHARINDEX\s*\(" + Arg + "," + Arg + @"\))\s*,\s*''\s*\)\s*(<>|=)\s*''", "IFNULL($1, 0) $2 0");
            // + joins strings when an operand is one: a literal, ISNULL(x, literal), CASE .. ELSE literal END, CAST(.. AS TEXT).
            Rule(@"(" + Lit + @")\s*\+", "$1 ||");
            Rule(@"\+(\s*" + Lit + ")", "||$1");
            Rule(@"\+(\s*(?:ISNULL|IFNULL)\s*\(" + Arg + @",\s*" + Lit + @"\s*\))", "||$1");
            Rule(@"(\b(?:ISNULL|IFNULL)\s*\(" + Arg + @",\s*" + Lit + @"\s*\))\s*\+", "$1 ||");
            Rule(@"\+(\s*CASE\b(?:(?!\bEND\b).)*\bELSE\s*" + Lit + @"\s*END\b)", "||$1");
            Rule(@"(\bELSE\s*" + Lit + @"\s*END)\s*\+", "$1 ||");
            Rule(@"\+(\s*CAST\s*\(" + Arg + @"\s+AS\s+TEXT\s*\))", "||$1");
            Rule(@"\bISNULL\s*\(", "IFNULL(");
            Rule(@"\bCHARINDEX\s*\(\s*(" + Arg + @"),\s*(" + Arg + @")\)", "instr($2, $1)");
            Rule(@"\bLEN\s*\(", "length(");
            Rule(@"\bSUBSTRING\s*\(", "substr(");
        }

        /// <summary>Replaces each non-empty string literal by \u0001n\u0001 (N'..' loses its N) and lists them.</summary>
        public static string Mask(string sql, List<string> literals)
        {
            return Regex.Replace(sql, @"N?'((?:[^']|'')*)'", m =>
            {
                if (m.Groups[1].Length == 0) return "''";
                literals.Add(m.Groups[1].Value.Replace("''", "'"));
                return "\u0001" + (literals.Count - 1) + "\u0001";
            });
        }

        public static string Unmask(string sql, List<string> literals)
        {
            return Regex.Replace(sql, "\u0001(\\d+)\u0001", m => "'" + literals[int.Parse(m.Groups[1].Value)].Replace("'", "''") + "'");
        }

        public static string Rewrite(string tsql)
        {
            var lits = _lits = new List<string>();
            string s = Mask(tsql, lits);
            foreach (var r in Rules)
                for (string t = null; t != s; ) { t = s; s = r.Key.Replace(s, r.Value); }
            return Unmask(s, lits);
        }

        /// <summary>DECLARE @a type, @b type(n) ...: the variables join vars as NULL and leave the batch.</summary>
        public static bool TryParseDeclare(ref string tsql, IDictionary<string, object> vars)
        {
            var lits = new List<string>();
            var m = Regex.Match(Mask(tsql, lits), @"^\s*DECLARE\s+(@\w+\s+\w+(?:\s*\([^)]*\))?(?:\s*,\s*@\w+\s+\w+(?:\s*\([^)]*\))?)*)\s*;?(.*)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (!m.Success) return false;
            foreach (Match v in Regex.Matches(m.Groups[1].Value, @"@(\w+)")) vars[v.Groups[1].Value] = DBNull.Value;
            tsql = Unmask(m.Groups[2].Value, lits);
            return true;
        }

        /// <summary>EXEC[UTE] [@result =] name arg, @p = arg, ...: the procedure name, its arguments and the
        /// variable taking its RETURN value; the statement ends at ; or the next statement's keyword,
        /// and tsql keeps what follows it.</summary>
        public static bool TryParseExec(ref string tsql, IDictionary<string, object> vars, out string name, out List<KeyValuePair<string, object>> args, out string result)
        {
            var lits = new List<string>();
            var m = Regex.Match(Mask(tsql, lits), @"^\s*EXEC(?:UTE)?\s+(?:@(\w+)\s*=\s*)?([\w\.\[\]#]+)\s*(.*?)\s*(?:;|(?=\b(?:SELECT|INSERT|UPDATE|DELETE|EXEC|EXECUTE|DECLARE|SET|RETURN|IF)\b)|$)(.*)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            name = m.Groups[2].Value;
            result = m.Groups[1].Success ? m.Groups[1].Value : null;
            args = new List<KeyValuePair<string, object>>();
            if (!m.Success) return false;
            tsql = Unmask(m.Groups[4].Value, lits);
            foreach (string part in m.Groups[3].Value.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                var a = Regex.Match(part.Trim(), @"^(?:@(\w+)\s*=\s*)?(.*?)(?:\s+OUT(?:PUT)?)?$", RegexOptions.IgnoreCase);
                args.Add(new KeyValuePair<string, object>(a.Groups[1].Success ? a.Groups[1].Value : null, Value(a.Groups[2].Value, lits, vars)));
            }
            return true;
        }

        private static object Value(string token, List<string> lits, IDictionary<string, object> vars)
        {
            object v;
            if (token.StartsWith("\u0001")) return lits[int.Parse(token.Trim('\u0001'))];
            if (token.StartsWith("@")) return vars.TryGetValue(token.Substring(1), out v) ? v : DBNull.Value;
            if (token.Equals("NULL", StringComparison.OrdinalIgnoreCase)) return DBNull.Value;
            int i; long l; decimal d;
            if (int.TryParse(token, NumberStyles.Integer, CultureInfo.InvariantCulture, out i)) return i;
            if (long.TryParse(token, NumberStyles.Integer, CultureInfo.InvariantCulture, out l)) return l;
            if (decimal.TryParse(token, NumberStyles.Number, CultureInfo.InvariantCulture, out d)) return d;
            return token;
        }
    }
}
