// Stand-in for Microsoft.SharePoint.Client (the SharePoint client object model), which is not served here.
// The site is a local folder: a site URL http(s)://host/path is the folder $SHAREPOINT_SITES_ROOT/path
// (default: LocalApplicationData/SharePointSites/path; the host is not used). Each folder directly under
// the site folder is a list (document library) whose title is the folder's name. List item fields that the
// path does not give are kept in a ".spfields" file in the item's folder (item, field, type, value per
// line). A library whose entry in the site folder's .spfields has ForceCheckout=True keeps new files
// checked out until CheckIn. Sign-in (Credentials, AuthenticationMode, ExecutingWebRequest) is taken as
// given; ExecutingWebRequest is raised with the request that would be sent, which is never sent.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Net;
using System.Xml.Linq;

namespace Microsoft.SharePoint.Client
{
    /// <summary>
    /// Imitates the SharePoint client object model over local folders. Web, List, Folder, File and
    /// ListItem objects only hold server-relative URLs, mapped to disk paths through the
    /// ClientContext. Load and the writing calls queue actions on the context, and ExecuteQuery
    /// runs them in order after one request check. Item fields are read from and written to the
    /// sidecar rows.
    /// </summary>
    public enum ClientAuthenticationMode { Default, FormsAuthentication, Anonymous }
    public enum CheckOutType { Online, Offline, None }
    public enum CheckinType { MinorCheckIn, MajorCheckIn, OverwriteCheckIn }

    public class ServerException : Exception
    {
        internal const int NotFound = -2147024894, ListMissing = -2130575322, FileExists = -2130575257, InvalidArg = -2147024809;
        internal ServerException(int code, string message) : base(message) { ServerErrorCode = code; }
        public int ServerErrorCode { get; }
    }

    public class WebRequestExecutor
    {
        internal WebRequestExecutor(HttpWebRequest request) { WebRequest = request; }
        public HttpWebRequest WebRequest { get; }
    }

    public class WebRequestEventArgs : EventArgs
    {
        internal WebRequestEventArgs(WebRequestExecutor executor) { WebRequestExecutor = executor; }
        public WebRequestExecutor WebRequestExecutor { get; }
    }

    public class FormsAuthenticationLoginInfo
    {
        public FormsAuthenticationLoginInfo(string userName, string password) { }
    }

    public abstract class ClientObject
    {
        internal ClientContext Ctx;
        internal ClientObject(ClientContext ctx) { Ctx = ctx; }
        internal virtual void Check() { }
    }

    public class ClientContext : IDisposable
    {
        readonly List<Action> pending = new List<Action>();
        readonly string url, sitePath;
        internal readonly string SiteFolder;

        public ClientContext(string webFullUrl)
        {
            var uri = new Uri(webFullUrl);
            if (uri.Scheme != Uri.UriSchemeHttp && uri.Scheme != Uri.UriSchemeHttps) throw new ArgumentException("Not an http or https URL", nameof(webFullUrl));
            url = webFullUrl.TrimEnd('/');
            sitePath = Clean(uri.AbsolutePath);
            var root = Environment.GetEnvironmentVariable("SHAREPOINT_SITES_ROOT");
            if (string.IsNullOrEmpty(root)) root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "SharePointSites");
            SiteFolder = Path.Combine(root, sitePath.TrimStart('/'));
            Web = new Web(this);
        }

        public Web Web { get; }
        public ICredentials Credentials { get; set; }
        public ClientAuthenticationMode AuthenticationMode { get; set; }
        public event EventHandler<WebRequestEventArgs> ExecutingWebRequest;

        /// <summary>
        /// The retrievals are ignored in this stub, unlike the client library, which fetches the
        /// named properties and throws when a property that was not loaded is read. Here Load only
        /// queues an existence check, and every property reads the disk when it is read, whether or
        /// not it was loaded.
        /// </summary>
        public void Load<T>(T clientObject, params Expression<Func<T, object>>[] retrievals) where T : ClientObject
        {
            pending.Add(clientObject.Check);
        }

        public void ExecuteQuery()
        {
            var actions = pending.ToArray();
            pending.Clear();
            Request("/_vti_bin/client.svc/ProcessQuery");
            foreach (var a in actions) a();
        }

        public void Dispose() { pending.Clear(); }

        internal void Queue(Action a) { pending.Add(a); }

        // What a request to the site meets: the handlers see it, and a missing site answers 404.
        internal void Request(string path)
        {
            ExecutingWebRequest?.Invoke(this, new WebRequestEventArgs(new WebRequestExecutor(WebRequest.CreateHttp(url + path))));
            if (!Directory.Exists(SiteFolder))
                throw new WebException("The remote server returned an error: (404) Not Found.", WebExceptionStatus.ProtocolError);
        }

        static string Clean(string path)
        {
            var parts = Uri.UnescapeDataString(path).Replace('\\', '/').Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries);
            return parts.Length == 0 ? "" : "/" + string.Join("/", parts);
        }

        // A server-relative URL, or an absolute one (the site URL may stand in front of it).
        internal string ServerRelative(string u)
        {
            if (u.StartsWith(url, StringComparison.OrdinalIgnoreCase)) u = u.Substring(url.Length);
            else if (Uri.TryCreate(u, UriKind.Absolute, out var abs) && abs.Scheme.StartsWith("http")) u = abs.AbsolutePath;
            return Clean(u);
        }

        internal string Local(string serverRelative)
        {
            if (!(serverRelative + "/").StartsWith(sitePath + "/", StringComparison.OrdinalIgnoreCase))
                throw new ServerException(ServerException.NotFound, "File Not Found.");
            return Path.Combine(SiteFolder, serverRelative.Substring(sitePath.Length).TrimStart('/'));
        }

        internal string ListOf(string serverRelative)
        {
            var rest = serverRelative.Substring(Math.Min(sitePath.Length, serverRelative.Length)).TrimStart('/');
            return rest.Split('/')[0];
        }

        internal void CheckListOf(string serverRelative)
        {
            var list = ListOf(serverRelative);
            if (list.Length > 0 && !Directory.Exists(Path.Combine(SiteFolder, list)))
                throw new ServerException(ServerException.ListMissing, $"List '{list}' does not exist at site with URL '{url}'.");
        }

        internal string SitePath => sitePath;
    }

    public class Web : ClientObject
    {
        internal Web(ClientContext ctx) : base(ctx) { Lists = new ListCollection(ctx); }
        public ListCollection Lists { get; }
        public Folder GetFolderByServerRelativeUrl(string serverRelativeUrl) => new Folder(Ctx, Ctx.ServerRelative(serverRelativeUrl));
        public File GetFileByServerRelativeUrl(string serverRelativeUrl) => new File(Ctx, Ctx.ServerRelative(serverRelativeUrl));
    }

    public class ListCollection : ClientObject
    {
        internal ListCollection(ClientContext ctx) : base(ctx) { }
        public List GetByTitle(string title) => new List(Ctx, title);
    }

    public class List : ClientObject
    {
        readonly string title;
        internal List(ClientContext ctx, string title) : base(ctx) { this.title = title; }
        string Url => Ctx.SitePath + "/" + title;
        internal override void Check() { Ctx.CheckListOf(Url); }
        public Folder RootFolder => new Folder(Ctx, Url);
        public ListItemCollection GetItems(CamlQuery query) => new ListItemCollection(Ctx, string.IsNullOrEmpty(query.FolderServerRelativeUrl) ? Url : Ctx.ServerRelative(query.FolderServerRelativeUrl), query.ViewXml);
    }

    public class Folder : ClientObject
    {
        internal readonly string Url;
        internal Folder(ClientContext ctx, string url) : base(ctx) { Url = url; }
        internal string Dir => Ctx.Local(Url);
        internal override void Check()
        {
            Ctx.CheckListOf(Url);
            if (!Directory.Exists(Dir)) throw new ServerException(ServerException.NotFound, "File Not Found.");
        }
        public string Name => Url.Substring(Url.LastIndexOf('/') + 1);
        public string ServerRelativeUrl => Url;
        public int ItemCount { get { Check(); return Directory.EnumerateFileSystemEntries(Dir).Count(p => !Fields.IsSidecar(p)); } }
        public FolderCollection Folders => new FolderCollection(Ctx, this);
        public FileCollection Files => new FileCollection(Ctx, this);

        public void MoveTo(string newUrl)
        {
            var target = new Folder(Ctx, Ctx.ServerRelative(newUrl));
            Ctx.Queue(() => { Check(); Directory.Move(Dir, target.Dir); });
        }
    }

    public class FolderCollection : ClientObject, IEnumerable<Folder>
    {
        readonly Folder parent;
        internal FolderCollection(ClientContext ctx, Folder parent) : base(ctx) { this.parent = parent; }
        internal override void Check() { parent.Check(); }
        List<Folder> Items()
        {
            Check();
            return Directory.GetDirectories(parent.Dir).OrderBy(d => d, StringComparer.Ordinal)
                .Select(d => new Folder(Ctx, parent.Url + "/" + Path.GetFileName(d))).ToList();
        }
        public int Count => Items().Count;
        public IEnumerator<Folder> GetEnumerator() => Items().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();

        public Folder Add(string url)
        {
            var folder = new Folder(Ctx, Ctx.ServerRelative(url.StartsWith("/") ? url : parent.Url + "/" + url));
            Ctx.Queue(() => { parent.Check(); Directory.CreateDirectory(folder.Dir); });
            return folder;
        }
    }

    public class FileCreationInformation
    {
        public byte[] Content { get; set; }
        public string Url { get; set; }
    }

    public class FileCollection : ClientObject
    {
        readonly Folder parent;
        internal FileCollection(ClientContext ctx, Folder parent) : base(ctx) { this.parent = parent; }

        public File Add(FileCreationInformation parameters)
        {
            var url = Ctx.ServerRelative(parameters.Url.StartsWith("/") ? parameters.Url : parent.Url + "/" + parameters.Url);
            var file = new File(Ctx, url);
            var content = parameters.Content;
            Ctx.Queue(() =>
            {
                parent.Check();
                if (System.IO.File.Exists(file.Path) || Directory.Exists(file.Path))
                    throw new ServerException(ServerException.FileExists, $"A file with the name {url.TrimStart('/')} already exists.");
                System.IO.File.WriteAllBytes(file.Path, content ?? new byte[0]);
                if (Equals(Fields.Get(Path.Combine(Ctx.SiteFolder, Ctx.ListOf(url)), "ForceCheckout"), true))
                    Fields.Set(file.Path, "CheckOutType", (int)CheckOutType.Online);
            });
            return file;
        }
    }

    public class File : ClientObject
    {
        readonly string url;
        internal File(ClientContext ctx, string url) : base(ctx) { this.url = url; }
        internal string Path => Ctx.Local(url);
        internal override void Check()
        {
            Ctx.CheckListOf(url);
            if (!System.IO.File.Exists(Path)) throw new ServerException(ServerException.NotFound, "File Not Found.");
        }
        public bool Exists => System.IO.File.Exists(Path);
        public CheckOutType CheckOutType => Fields.Get(Path, "CheckOutType") is int t ? (CheckOutType)t : CheckOutType.None;
        public ListItem ListItemAllFields => new ListItem(Ctx, url);

        public void CheckIn(string comment, CheckinType checkInType)
        {
            Ctx.Queue(() =>
            {
                Check();
                if (CheckOutType == CheckOutType.None)
                    throw new ServerException(ServerException.InvalidArg, $"The file \"{url}\" is not checked out.");
                Fields.Set(Path, "CheckOutType", null);
                Fields.Set(Path, "_CheckinComment", comment);
            });
        }

        // Sent at once in its own request, not queued.
        public static void SaveBinaryDirect(ClientContext context, string serverRelativeUrl, Stream stream, bool overwriteIfExists)
        {
            var url = context.ServerRelative(serverRelativeUrl);
            context.Request(url);
            var path = context.Local(url);
            if (!Directory.Exists(System.IO.Path.GetDirectoryName(path)))
                throw new WebException("The remote server returned an error: (409) Conflict.", WebExceptionStatus.ProtocolError);
            if (System.IO.File.Exists(path) && !overwriteIfExists)
                throw new WebException("The remote server returned an error: (412) Precondition Failed.", WebExceptionStatus.ProtocolError);
            using (var f = System.IO.File.Create(path)) stream.CopyTo(f);
        }
    }

    public class CamlQuery
    {
        public string FolderServerRelativeUrl { get; set; }
        public string ViewXml { get; set; }
    }

    public class ListItemCollection : ClientObject, IEnumerable<ListItem>
    {
        readonly Folder folder;
        readonly string viewXml;
        internal ListItemCollection(ClientContext ctx, string folderUrl, string viewXml) : base(ctx) { folder = new Folder(ctx, folderUrl); this.viewXml = viewXml; }
        internal override void Check() { folder.Check(); }

        // The View's Scope as SharePoint reads it; the stand-in runs only an empty Query.
        IEnumerable<ListItem> Items()
        {
            Check();
            var view = string.IsNullOrEmpty(viewXml) ? new XElement("View") : XElement.Parse(viewXml);
            if (view.Element("Query")?.HasElements == true) throw new NotSupportedException("The SharePoint stand-in runs only an empty CAML Query.");
            var scope = (string)view.Attribute("Scope") ?? "";
            var deep = scope.StartsWith("Recursive") ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly;
            var files = Directory.GetFiles(folder.Dir, "*", deep).Where(p => !Fields.IsSidecar(p));
            var dirs = scope == "Recursive" || scope == "FilesOnly" ? new string[0] : Directory.GetDirectories(folder.Dir, "*", deep);
            var root = folder.Dir.TrimEnd('/');
            return dirs.Concat(files).OrderBy(p => p, StringComparer.Ordinal)
                .Select(p => new ListItem(Ctx, folder.Url + "/" + p.Substring(root.Length + 1).Replace('\\', '/')));
        }
        public IEnumerator<ListItem> GetEnumerator() => Items().ToList().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class ListItem : ClientObject
    {
        readonly string url;
        readonly Dictionary<string, object> changed = new Dictionary<string, object>();
        internal ListItem(ClientContext ctx, string url) : base(ctx) { this.url = url; }
        string Path => Ctx.Local(url);
        internal override void Check()
        {
            Ctx.CheckListOf(url);
            if (!System.IO.File.Exists(Path) && !Directory.Exists(Path)) throw new ServerException(ServerException.NotFound, "Item does not exist. It may have been deleted by another user.");
        }

        public object this[string fieldName]
        {
            // A field that was neither set nor stored gives null in this stub, with two defaults:
            // 0 for _ModerationStatus, and the folder's name for a folder's Title. The client
            // library instead throws for a field that was not loaded.
            get
            {
                if (changed.TryGetValue(fieldName, out var v)) return v;
                var isFolder = Directory.Exists(Path);
                switch (fieldName)
                {
                    case "FileRef": return url;
                    case "FileDirRef": return url.Substring(0, url.LastIndexOf('/'));
                    case "FileLeafRef": return url.Substring(url.LastIndexOf('/') + 1);
                    case "FSObjType": return isFolder ? 1 : 0;
                }
                v = Fields.Get(Path, fieldName);
                if (v != null) return v;
                if (fieldName == "Title" && isFolder) return url.Substring(url.LastIndexOf('/') + 1);
                if (fieldName == "_ModerationStatus") return 0;
                return null;
            }
            set { changed[fieldName] = value; }
        }

        public void Update()
        {
            var values = changed.ToList();
            Ctx.Queue(() => { Check(); foreach (var kv in values) Fields.Set(Path, kv.Key, kv.Value); changed.Clear(); });
        }
    }

    // The .spfields sidecar beside each item: "item<TAB>field<TAB>TypeCode<TAB>value" lines.
    static class Fields
    {
        const string Name = ".spfields";
        internal static bool IsSidecar(string path) => System.IO.Path.GetFileName(path) == Name;

        static string Esc(string s) => s.Replace("\\", "\\\\").Replace("\t", "\\t").Replace("\n", "\\n").Replace("\r", "\\r");
        static string Unesc(string s) => System.Text.RegularExpressions.Regex.Replace(s, @"\\(.)", m => m.Groups[1].Value == "t" ? "\t" : m.Groups[1].Value == "n" ? "\n" : m.Groups[1].Value == "r" ? "\r" : m.Groups[1].Value);

        static List<string[]> Read(string sidecar) =>
            System.IO.File.Exists(sidecar) ? System.IO.File.ReadAllLines(sidecar).Select(l => l.Split('\t')).Where(p => p.Length == 4).ToList() : new List<string[]>();

        internal static object Get(string itemPath, string field)
        {
            var item = System.IO.Path.GetFileName(itemPath);
            var row = Read(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(itemPath), Name)).LastOrDefault(p => Unesc(p[0]) == item && Unesc(p[1]) == field);
            return row == null ? null : Convert.ChangeType(Unesc(row[3]), (TypeCode)Enum.Parse(typeof(TypeCode), row[2]), System.Globalization.CultureInfo.InvariantCulture);
        }

        internal static void Set(string itemPath, string field, object value)
        {
            var item = System.IO.Path.GetFileName(itemPath);
            var sidecar = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(itemPath), Name);
            var rows = Read(sidecar).Where(p => !(Unesc(p[0]) == item && Unesc(p[1]) == field)).Select(p => string.Join("\t", p)).ToList();
            if (value is Enum) value = Convert.ChangeType(value, Enum.GetUnderlyingType(value.GetType()));
            var type = Convert.GetTypeCode(value);
            if (value != null)
                rows.Add(string.Join("\t", Esc(item), Esc(field), (type == TypeCode.Object ? TypeCode.String : type).ToString(), Esc(Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture))));
            System.IO.File.WriteAllLines(sidecar, rows);
        }
    }
}
