// Stand-in for the VALNEVIK file-store server that FileStoreClient talks to: '|'-separated ASCII
// commands over TCP on 127.0.0.1, files kept under one root folder.
//   GET_FILE|path -> GET_FILE_OK|path|size (or GET_FILE_FAIL|path|reason); BEGIN_SEND_FILE|path|size
//     -> raw bytes; FILE_DOWNLOAD_OK -> COMMAND_DONE.
//   SAVE_FILE|path|size -> BEGIN_SEND_FILE|path|size; raw bytes -> FILE_DOWNLOAD_OK (or SAVE_FILE_FAIL).
// Usage: mono FileStoreServerStandIn.exe ROOT [port]   (Enter stops it; without a console it runs until killed)
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace FileStoreServerStandIn
{
    public class FileStoreServer
    {
        private TcpListener _listener;
        private readonly List<TcpClient> _clients = new List<TcpClient>();
        public string Root { get; private set; }
        public int Port { get; private set; }

        public FileStoreServer(string root, int port = 0) { Root = Path.GetFullPath(root); Port = port; }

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
                        new Thread(() => Serve(c)) { IsBackground = true }.Start();
                    }
                }
                catch (Exception) { }
            }) { IsBackground = true }.Start();
        }

        public void Stop()
        {
            _listener.Stop();
            lock (_clients) { foreach (var c in _clients) c.Close(); _clients.Clear(); }
        }

        /// <summary>The file under Root for a store path (either separator, drive and leading slashes dropped).</summary>
        public string Resolve(string storePath)
        {
            string p = storePath.Replace('\\', '/');
            if (p.Length > 1 && p[1] == ':') p = p.Substring(2);
            foreach (string part in p.Split('/'))
                if (part == "..") throw new IOException("Invalid path " + storePath);
            return Path.Combine(Root, p.TrimStart('/'));
        }

        private void Serve(TcpClient c)
        {
            try
            {
                NetworkStream ns = c.GetStream();
                string[] cmd = Receive(ns);
                if (cmd[0] == "GET_FILE") GetFile(ns, cmd[1]);
                else if (cmd[0] == "SAVE_FILE") SaveFile(ns, cmd[1], long.Parse(cmd[2]));
                while (Receive(ns)[0] != "") { }   // until CLIENT_DISCONNECT and close
            }
            catch (Exception) { }
            finally { c.Close(); }
        }

        private void GetFile(NetworkStream ns, string name)
        {
            string path;
            try
            {
                path = Resolve(name);
                if (!File.Exists(path)) throw new FileNotFoundException("File " + name + " does not exist in the file store.");
            }
            catch (Exception e) { Send(ns, "GET_FILE_FAIL|" + name + "|" + e.Message); return; }
            byte[] data = File.ReadAllBytes(path);
            Send(ns, "GET_FILE_OK|" + name + "|" + data.Length);
            if (Receive(ns)[0] != "BEGIN_SEND_FILE") return;
            ns.Write(data, 0, data.Length);
            if (Receive(ns)[0] == "FILE_DOWNLOAD_OK") Send(ns, "COMMAND_DONE");
        }

        private void SaveFile(NetworkStream ns, string name, long size)
        {
            string path, tmp;
            try
            {
                path = Resolve(name);
                Directory.CreateDirectory(Path.GetDirectoryName(path));
                tmp = path + ".part";
            }
            catch (Exception e) { Send(ns, "SAVE_FILE_FAIL|" + name + "|" + e.Message); return; }
            Send(ns, "BEGIN_SEND_FILE|" + name + "|" + size);
            using (var fs = new FileStream(tmp, FileMode.Create, FileAccess.Write))
            {
                byte[] buf = new byte[8192];
                for (long left = size; left > 0;)
                {
                    int n = ns.Read(buf, 0, (int)Math.Min(buf.Length, left));
                    if (n <= 0) throw new IOException("Client closed during the transfer of " + name);
                    fs.Write(buf, 0, n);
                    left -= n;
                }
            }
            File.Copy(tmp, path, true);
            File.Delete(tmp);
            Send(ns, "FILE_DOWNLOAD_OK");
        }

        private static string[] Receive(NetworkStream ns)
        {
            byte[] buf = new byte[32767];
            int n = ns.Read(buf, 0, buf.Length);
            return Encoding.ASCII.GetString(buf, 0, n).Split('|');
        }

        private static void Send(NetworkStream ns, string cmd)
        {
            byte[] b = Encoding.ASCII.GetBytes(cmd);
            ns.Write(b, 0, b.Length);
        }

        static void Main(string[] args)
        {
            var server = new FileStoreServer(args.Length > 0 ? args[0] : ".", args.Length > 1 ? int.Parse(args[1]) : 5001);
            server.Start();
            Console.WriteLine("File-store server stand-in on 127.0.0.1:" + server.Port + ", root " + server.Root);
            if (Console.ReadLine() == null) System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);   // no console: run until killed
            server.Stop();
        }
    }
}
