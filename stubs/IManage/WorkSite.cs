// Stands in for the iManage WorkSite server (ManDMS and its sessions, databases, folders and documents),
// which can't be had here: a folder store. A server is a folder under IMANAGE_ROOT (default: the local
// application data folder's IManage); its users.txt holds "user<TAB>password" lines, its subfolders are the
// databases (reached only by a logged-in session), their folders the folders and their files the documents,
// whose profile fields a "<file>.profile" beside it holds as "imProfileCustom1=value" lines.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace IManage
{
    public class ManDMS
    {
        public IManSessions Sessions { get; } = new IManSessions();
        public IManProfileSearchParameters CreateProfileSearchParameters() => new IManProfileSearchParameters();
    }

    public class IManSessions
    {
        readonly List<IManSession> sessions = new List<IManSession>();
        public IManSession Add(string serverName) { var s = new IManSession(serverName); sessions.Add(s); return s; }
    }

    public class IManSession
    {
        internal readonly string Folder;
        internal IManSession(string serverName)
        {
            var root = Environment.GetEnvironmentVariable("IMANAGE_ROOT");
            if (string.IsNullOrEmpty(root)) root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "IManage");
            Folder = Path.Combine(root, serverName ?? "");
        }
        public bool Connected { get; private set; }
        public void Login(string userID, string password)
        {
            var users = Path.Combine(Folder, "users.txt");
            if (!File.Exists(users)) throw new IOException("No WorkSite server at " + Folder);
            Connected = File.ReadLines(users).Any(l => l == userID + "\t" + password);
        }
        public void Logout() { Connected = false; }
        public IManDatabases Databases => new IManDatabases(Connected ? Folder : null);
    }

    public class IManDatabases
    {
        readonly string server;
        internal IManDatabases(string server) { this.server = server; }
        // Nothing when the session isn't logged in or the server has no such database.
        public IManDatabase ItemByName(string name)
        {
            var folder = server == null || string.IsNullOrEmpty(name) ? null : Path.Combine(server, name);
            return folder != null && Directory.Exists(folder) ? new IManDatabase(folder) : null;
        }
    }

    public class IManProfileSearchParameters : IEnumerable<KeyValuePair<imProfileAttributeID, string>>
    {
        readonly Dictionary<imProfileAttributeID, string> values = new Dictionary<imProfileAttributeID, string>();
        public void Add(imProfileAttributeID attributeID, string value) { values[attributeID] = value; }
        public IEnumerator<KeyValuePair<imProfileAttributeID, string>> GetEnumerator() => values.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class IManDatabase
    {
        readonly string folder;
        internal IManDatabase(string folder) { this.folder = folder; }
        // Documents anywhere in the database (or only at its top when searchSubfolders is false) whose
        // profile holds every searched value (ignoring case); a field searched with an empty value is left out.
        public IManContents SearchDocuments(IManProfileSearchParameters parameters, bool searchSubfolders)
        {
            var files = Directory.EnumerateFiles(folder, "*", searchSubfolders ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly)
                .Where(f => !f.EndsWith(".profile", StringComparison.OrdinalIgnoreCase));
            return new IManContents(files.Select(f => new IManDocument(f, folder)).Where(d => parameters.All(p => p.Value == "" || string.Equals(d.Profile(p.Key), p.Value, StringComparison.OrdinalIgnoreCase))).ToList());
        }
    }

    public class IManDocument
    {
        readonly string file, database;
        internal IManDocument(string file, string database) { this.file = file; this.database = database; }
        public string Name => Path.GetFileName(file);
        // The folder the document is filed in (none for a document at the database's top).
        public IManFolders Folders => new IManFolders(Path.GetDirectoryName(file) == database ? new string[0] : new[] { Path.GetDirectoryName(file) });
        internal string Profile(imProfileAttributeID id)
        {
            var profile = file + ".profile";
            var line = File.Exists(profile) ? File.ReadLines(profile).FirstOrDefault(l => l.StartsWith(id + "=")) : null;
            return line?.Substring(id.ToString().Length + 1);
        }
    }

    public class IManContents : IEnumerable<IManDocument>
    {
        readonly List<IManDocument> items;
        internal IManContents(List<IManDocument> items) { this.items = items; }
        public IEnumerator<IManDocument> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class IManFolder
    {
        readonly string folder;
        internal IManFolder(string folder) { this.folder = folder; }
        public string Name => Path.GetFileName(folder);
        public IManFolders SubFolders => new IManFolders(Directory.GetDirectories(folder).OrderBy(d => d, StringComparer.OrdinalIgnoreCase));
    }

    // Items are indexed from 1 to Count (subfolders in name order).
    public class IManFolders
    {
        readonly string[] folders;
        internal IManFolders(IEnumerable<string> folders) { this.folders = folders.ToArray(); }
        public int Count => folders.Length;
        public IManFolder ItemByIndex(int index) => new IManFolder(folders[index - 1]);
    }
}
