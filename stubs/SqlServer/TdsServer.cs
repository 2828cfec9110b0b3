// Stand-in for Microsoft SQL Server: a small TDS 7.4 endpoint on 127.0.0.1 that runs what it
// receives on SQLite (Mono.Data.Sqlite). SQL text goes through TSql.Rewrite; stored procedures
// are code in a ProcedureRegistry. One SQLite connection per client connection, so
// transactions (TM begin/commit/rollback) are real.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    public class TdsServer
    {
        private TcpListener _listener;
        private readonly List<TcpClient> _clients = new List<TcpClient>();
        private readonly bool _tempDb;
        public string DatabasePath { get; private set; }
        public int Port { get; private set; }
        /// <summary>The stored procedures this server knows (the built-in ones plus any added).</summary>
        public readonly ProcedureRegistry Procedures = new ProcedureRegistry(true);

        static TdsServer() { SqliteFunction.RegisterFunction(typeof(XmlExist)); }

        /// <summary>databasePath null gives a temporary file, deleted on Stop; port 0 picks a free port.</summary>
        public TdsServer(string databasePath = null, int port = 0)
        {
            _tempDb = databasePath == null;
            DatabasePath = databasePath ?? Path.GetTempFileName();
            Port = port;
        }

        public string ConnectionString(string database = "master")
        {
            return "Data Source=127.0.0.1," + Port + ";Initial Catalog=" + database + ";User ID=sa;Password=sa;Encrypt=false";
        }

        internal SqliteConnection OpenDatabase()
        {
            var cn = new SqliteConnection("Data Source=" + DatabasePath + ";BinaryGUID=False;Default Timeout=10");
            cn.Open();
            return cn;
        }

        /// <summary>Runs a SQLite script (such as dm.sql, the sample DM database) on the database.</summary>
        public void Seed(string sqlFile)
        {
            using (var cn = OpenDatabase())
            using (var cmd = new SqliteCommand(File.ReadAllText(sqlFile), cn)) cmd.ExecuteNonQuery();
        }

        public void Start()
        {
            _listener = new TcpListener(IPAddress.Loopback, Port);
            _listener.Start();
            Port = ((IPEndPoint)_listener.LocalEndpoint).Port;
            new Thread(() =>
            {
                try
                {
                    while (true)
                    {
                        var c = _listener.AcceptTcpClient();
                        lock (_clients) _clients.Add(c);
                        new Thread(() => new Session(this, c).Run()) { IsBackground = true }.Start();
                    }
                }
                catch (Exception) { }
            }) { IsBackground = true }.Start();
        }

        public void Stop()
        {
            _listener.Stop();
            lock (_clients) { foreach (var c in _clients) c.Close(); _clients.Clear(); }
            if (_tempDb) { SqliteConnection.ClearAllPools(); try { File.Delete(DatabasePath); } catch (IOException) { } }
        }
    }

    /// <summary>One client connection: reads TDS messages, answers with token streams.</summary>
    internal class Session
    {
        const byte TokColMetadata = 0x81, TokRow = 0xD1, TokDone = 0xFD, TokDoneProc = 0xFE, TokDoneInProc = 0xFF,
            TokError = 0xAA, TokLoginAck = 0xAD, TokEnvChange = 0xE3, TokReturnStatus = 0x79, TokReturnValue = 0xAC;
        internal const ushort DoneMore = 0x1, DoneError = 0x2, DoneCount = 0x10, DoneAttn = 0x20;
        internal const ushort CmdSelect = 0xC1, CmdInsert = 0xC3;

        internal readonly TdsServer Server;
        private readonly TcpClient _client;
        private readonly Stream _net;
        internal SqliteConnection Db;
        private long _tranId;
        internal TokenWriter Out;

        public Session(TdsServer server, TcpClient client)
        {
            Server = server; _client = client; _net = client.GetStream();
        }

        public void Run()
        {
            try
            {
                Db = Server.OpenDatabase();
                byte type, status;
                byte[] msg;
                while ((msg = ReadMessage(out type, out status)) != null)
                {
                    Out = new TokenWriter();
                    // A reset-connection flag only rolls back an open transaction here. SQL
                    // Server's reset also clears other session state, such as temporary tables and
                    // SET options, which this stub keeps on the SQLite connection.
                    if ((status & 0x08) != 0 && _tranId != 0) EndTransaction(0x0A);   // reset connection
                    switch (type)
                    {
                        case 0x12: PreLogin(); break;
                        case 0x10: Login(msg); break;
                        case 0x01: Batch(msg); break;
                        case 0x03: Rpc(msg); break;
                        case 0x0E: TransactionManager(msg); break;
                        case 0x06: Out.Done(TokDone, DoneAttn, 0, 0); break;
                        // Request types outside this switch, such as bulk load, get an error token
                        // here, whereas SQL Server accepts them.
                        default: Error(new Exception("Unsupported request type " + type)); Out.Done(TokDone, DoneError, 0, 0); break;
                    }
                    Send(Out.ToArray());
                }
            }
            catch (IOException) { }
            catch (ObjectDisposedException) { }
            catch (SocketException) { }
            finally
            {
                if (Db != null) Db.Dispose();
                _client.Close();
            }
        }

        // A message is reassembled from packets up to the end-of-message bit.
        private byte[] ReadMessage(out byte type, out byte status)
        {
            var ms = new MemoryStream();
            type = status = 0;
            byte[] h = new byte[8];
            do
            {
                if (!ReadExactly(h, 8)) return null;
                type = h[0]; status = (byte)(status | h[1]);
                byte[] body = new byte[((h[2] << 8) | h[3]) - 8];
                if (!ReadExactly(body, body.Length)) return null;
                ms.Write(body, 0, body.Length);
            } while ((h[1] & 0x01) == 0);
            return ms.ToArray();
        }

        private bool ReadExactly(byte[] b, int n)
        {
            for (int off = 0, r; off < n; off += r)
                if ((r = _net.Read(b, off, n - off)) <= 0) return false;
            return true;
        }

        private void Send(byte[] data)
        {
            // Packets are always cut at 4096 bytes, and login always reports 4096. SQL Server uses
            // the packet size the client asks for in LOGIN7.
            const int max = 4096 - 8;
            byte id = 1;
            int off = 0;
            do
            {
                int n = Math.Min(max, data.Length - off);
                bool last = off + n >= data.Length;
                byte[] p = new byte[n + 8];
                p[0] = 0x04; p[1] = (byte)(last ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[6] = id++;
                Buffer.BlockCopy(data, off, p, 8, n);
                _net.Write(p, 0, p.Length);
                off += n;
            } while (off < data.Length);
            _net.Flush();
        }

        /// <summary>
        /// The client's PRELOGIN options are not read; the reply is fixed. ENCRYPTION NOT_SUP means
        /// no TLS is ever offered, whereas SQL Server can negotiate encryption.
        /// </summary>
        private void PreLogin()
        {
            // VERSION 11.0 (major >= 9), ENCRYPTION NOT_SUP, INSTOPT ok, THREADID empty, MARS off.
            byte[][] opts = { new byte[] { 11, 0, 0, 0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[0], new byte[] { 0 } };
            int off = opts.Length * 5 + 1;
            for (int i = 0; i < opts.Length; i++)
            {
                Out.Byte((byte)i); Out.Byte((byte)(off >> 8)); Out.Byte((byte)off); Out.Byte(0); Out.Byte((byte)opts[i].Length);
                off += opts[i].Length;
            }
            Out.Byte(0xFF);
            foreach (var o in opts) Out.Bytes(o);
        }

        /// <summary>
        /// The user name and password in LOGIN7 are not checked, so any login succeeds, unlike SQL
        /// Server, which authenticates it.
        /// </summary>
        private void Login(byte[] msg)
        {
            // LOGIN7 names the database at offset 68 (position, characters); it becomes the current one.
            int at = BitConverter.ToUInt16(msg, 68), n = BitConverter.ToUInt16(msg, 70);
            string db = n > 0 ? Encoding.Unicode.GetString(msg, at, n * 2) : "master";
            EnvChange(1, w => { w.BVarChar(db); w.BVarChar("master"); });
            EnvChange(7, w => { w.Byte(5); w.Bytes(new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 }); w.Byte(0); });
            EnvChange(4, w => { w.BVarChar("4096"); w.BVarChar("4096"); });
            var ack = new TokenWriter();
            ack.Byte(1); ack.Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 }); ack.BVarChar("SQLite stand-in"); ack.Bytes(new byte[] { 11, 0, 0, 0 });
            Out.Byte(TokLoginAck); Out.UShort((ushort)ack.Length); Out.Bytes(ack.ToArray());
            Out.Done(TokDone, 0, 0, 0);
        }

        private void EnvChange(byte type, Action<TokenWriter> body)
        {
            var w = new TokenWriter();
            w.Byte(type); body(w);
            Out.Byte(TokEnvChange); Out.UShort((ushort)w.Length); Out.Bytes(w.ToArray());
        }

        private void TransactionManager(byte[] msg)
        {
            var r = new TdsReader(msg);
            r.SkipAllHeaders();
            ushort req = r.UShort();
            try
            {
                if (req == 5)
                {
                    new SqliteCommand("BEGIN", Db).ExecuteNonQuery();
                    _tranId = DateTime.UtcNow.Ticks;
                    EnvChange(8, w => { w.Byte(8); w.Bytes(BitConverter.GetBytes(_tranId)); w.Byte(0); });
                }
                else if (req == 7 || req == 8) EndTransaction(req == 7 ? (byte)9 : (byte)0x0A);
                Out.Done(TokDone, 0, 0, 0);
            }
            catch (Exception e) { Error(e); Out.Done(TokDone, DoneError, 0, 0); }
        }

        private void EndTransaction(byte env)
        {
            // A failed ROLLBACK is swallowed, and the transaction is still reported as ended.
            try { new SqliteCommand(env == 9 ? "COMMIT" : "ROLLBACK", Db).ExecuteNonQuery(); } catch (SqliteException) { if (env == 9) throw; }
            long id = _tranId; _tranId = 0;
            EnvChange(env, w => { w.Byte(0); w.Byte(8); w.Bytes(BitConverter.GetBytes(id)); });
        }

        private void Batch(byte[] msg)
        {
            var r = new TdsReader(msg);
            r.SkipAllHeaders();
            string sql = r.Ucs2(r.Remaining / 2);
            try
            {
                new Executor(this, new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase), false).Run(sql);
                Out.Done(TokDone, 0, 0, 0);
            }
            catch (Exception e) { Error(e); Out.Done(TokDone, DoneError, 0, 0); }
        }

        private void Rpc(byte[] msg)
        {
            var r = new TdsReader(msg);
            r.SkipAllHeaders();
            ushort len = r.UShort();
            string name = len == 0xFFFF ? "#" + r.UShort() : r.Ucs2(len);
            r.UShort();   // option flags
            var names = new List<string>(); var values = new List<object>(); var outputs = new List<int>(); var kinds = new List<ColumnKind>();
            while (r.Remaining > 0)
            {
                string pn = r.Ucs2(r.Byte());
                byte st = r.Byte();
                object v = r.TypedValue(out ColumnKind kind);
                names.Add(pn.TrimStart('@')); values.Add(v);
                if ((st & 1) != 0) { outputs.Add(names.Count - 1); kinds.Add(kind); }
            }
            try
            {
                var args = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                if (name == "#10" || name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                {
                    for (int i = 2; i < names.Count; i++) args[names[i]] = values[i];
                    new Executor(this, args, false).Run((string)values[0]);
                    Out.Done(TokDone, 0, 0, 0);
                    return;
                }
                for (int i = 0; i < names.Count; i++) args[names[i] == "" ? "" + (i + 1) : names[i]] = values[i];
                var call = new Executor(this, args, true).Call(name);
                for (int k = 0; k < outputs.Count; k++)
                {
                    int i = outputs[k];
                    object v = call.Outputs.TryGetValue(names[i], out object ov) ? ov : values[i];
                    Out.Byte(TokReturnValue); Out.UShort((ushort)i); Out.BVarChar("@" + names[i]); Out.Byte(1); Out.Int(0); Out.UShort(0);
                    Out.TypeInfo(kinds[k]);
                    Out.Value(kinds[k], v);
                }
                Out.Done(TokDoneProc, 0, 0, 0);
            }
            catch (Exception e) { Error(e); Out.Done(TokDoneProc, DoneError, 0, 0); }
        }

        internal void ReturnStatus(int v) { Out.Byte(TokReturnStatus); Out.Int(v); }

        internal void Error(Exception e)
        {
            var p = e as ProcedureNotFoundException;
            var w = new TokenWriter();
            // Every error carries number 2812 for an unknown procedure and 50000 otherwise, with
            // state 1 and severity 16. SQL Server instead sends its own error number and severity
            // for the fault.
            w.Int(p != null ? 2812 : 50000); w.Byte(1); w.Byte(16);
            w.UsVarChar(e.Message); w.BVarChar("127.0.0.1"); w.BVarChar(""); w.Int(1);
            Out.Byte(TokError); Out.UShort((ushort)w.Length); Out.Bytes(w.ToArray());
        }

        /// <summary>Sends a result set (COLMETADATA, ROWs); the column types come from ColumnKind.</summary>
        internal void ResultSet(string[] names, ColumnKind[] kinds, List<object[]> rows)
        {
            Out.Byte(TokColMetadata); Out.UShort((ushort)names.Length);
            for (int i = 0; i < names.Length; i++)
            {
                Out.Int(0); Out.UShort(1);
                Out.TypeInfo(kinds[i]);
                Out.BVarChar(names[i]);
            }
            foreach (var row in rows)
            {
                Out.Byte(TokRow);
                for (int i = 0; i < names.Length; i++) Out.Value(kinds[i], row[i]);
            }
        }
    }
}
