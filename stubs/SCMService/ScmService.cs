// Stand-in for the Obdeno SCM web service (ISCMService): the site's secure areas, folders, users,
// files (chunked upload and download with the SHA-1 hash check), BankLink/CodeIT files, e-mail
// templates and default folders, kept in memory. Operations no job calls throw NotSupportedException.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.ServiceModel;
using System.Xml;
using Obdeno.SCMClient.Data.SCMService;

namespace SCMServiceStandIn
{
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Single, IncludeExceptionDetailInFaults = true)]
    public class ScmService : ISCMService
    {
        readonly string adminUser, adminPassword;
        readonly HashSet<string> sessions = new HashSet<string>();
        readonly DataSet db = new DataSet("scm");
        readonly Dictionary<string, byte[]> contents = new Dictionary<string, byte[]>();
        readonly Dictionary<string, MemoryStream> uploads = new Dictionary<string, MemoryStream>();
        readonly Dictionary<string, DataSet> bankLinkData = new Dictionary<string, DataSet>();
        DefaultFolderSummary[] defaultFolders = new DefaultFolderSummary[0];
        int nextId = 1;

        /// <summary>Lowest ClientVersion let in; older clients are told "Update Required".</summary>
        public int MinClientVersion { get; set; }
        public int DiskSpaceMB { get; set; }
        public int SecureAreaVersion { get; set; }
        /// <summary>Bytes taken in by AppendChunk since start.</summary>
        public long AppendedBytes { get; private set; }
        public List<string> Notifications { get; } = new List<string>();

        public ScmService(string adminUser, string adminPassword)
        {
            this.adminUser = adminUser;
            this.adminPassword = adminPassword;
            DiskSpaceMB = 500;
            SecureAreaVersion = 5;
            Table("webspace", "id:int", "web_space_name", "logins:int");
            Table("category", "id:int", "catname", "description", "SecureAreaID:int", "ParentCategoryID:int");
            Table("file", "ID:int", "SecureAreaID:int", "CategoryID:int", "FileSize:int", "FileLabel", "obName", "FileDescription",
                "DateCreated:date", "EnableFrom:date", "EnableTo:date", "location", "Path", "AdminRead:bool");
            Table("user", "id:int", "firstname", "lastname", "email", "username", "password");
            Table("member", "userid:int", "areaid:int");
            Table("permission", "userid:int", "folderid:int");
            Table("application", "AppID:int", "AppName");
            Table("userapp", "userid:int", "AppID:int");
            Table("login", "id:int", "xuser", "LoginDateTime:date");
            Table("banklink", "WebSpaceID:int", "Filename", "Client", "Status:int", "StatusText", "DateCreated:date");
            Table("EmailSettings", "ID:int", "Subject", "Message", "Admin_Email", "EmailAction:int");
            db.Tables["application"].Rows.Add(1, "Secure Documents");
            db.Tables["application"].Rows.Add(2, "BankLink");
            string[] mails = { "New user", "Linked user", "New file", "BankLink file", "Password" };
            for (int i = 0; i < mails.Length; i++)
            {
                db.Tables["EmailSettings"].Rows.Add(i + 1, mails[i], mails[i] + " notice for [name]", "admin@127.0.0.1", 1);
            }
        }

        DataTable Table(string name, params string[] columns)
        {
            DataTable t = db.Tables.Add(name);
            foreach (string c in columns)
            {
                string[] p = c.Split(':');
                Type type = p.Length == 1 ? typeof(string) : p[1] == "int" ? typeof(int) : p[1] == "date" ? typeof(DateTime) : typeof(bool);
                t.Columns.Add(p[0], type);
            }
            return t;
        }

        DataTable T(string name) { return db.Tables[name]; }

        DataRow[] Rows(string table, string filter, params object[] args)
        {
            return T(table).Select(string.Format(filter, args));
        }

        void Check(WebServiceSettings wss)
        {
            if (wss == null || wss.SessionID == null || !sessions.Contains(wss.SessionID))
            {
                throw new FaultException("Session expired, please log in again");
            }
        }

        static XmlNode Result(params string[] fields)
        {
            XmlDocument doc = new XmlDocument();
            XmlElement root = doc.CreateElement("Result");
            doc.AppendChild(root);
            for (int i = 0; i + 1 < fields.Length; i += 2)
            {
                root.AppendChild(doc.CreateElement(fields[i])).InnerText = fields[i + 1];
            }
            return root;
        }

        static string Hash(byte[] data, long count)
        {
            using (SHA1 sha = SHA1.Create())
            {
                return BitConverter.ToString(sha.ComputeHash(data, 0, (int)Math.Min(count, data.Length)));
            }
        }

        static DataSet Wrap(params DataTable[] tables)
        {
            DataSet ds = new DataSet("data");
            foreach (DataTable t in tables) ds.Tables.Add(t);
            return ds;
        }

        int NewId() { return nextId++; }

        string AreaName(int id)
        {
            DataRow[] r = Rows("webspace", "id = {0}", id);
            return r.Length > 0 ? r[0]["web_space_name"].ToString() : string.Empty;
        }

        string FolderPath(int folderId)
        {
            DataRow[] r = Rows("category", "id = {0}", folderId);
            if (r.Length == 0) return string.Empty;
            return FolderPath((int)r[0]["ParentCategoryID"]) + "/" + r[0]["catname"];
        }

        #region Session
        public void Ping() { }

        public DateTime GetDateTimeUTC() { throw new NotSupportedException(); }

        public XmlNode Login(WebServiceSettings wss, string userName, string password)
        {
            if (wss == null || wss.ClientVersion < MinClientVersion)
            {
                throw new FaultException(string.Format("Update Required: this site needs client version {0} or later", MinClientVersion));
            }
            if (userName != adminUser || password != adminPassword)
            {
                return Result("Login", "False");
            }
            string session = Guid.NewGuid().ToString("N");
            sessions.Add(session);
            return Result("Login", session, "Version", SecureAreaVersion.ToString(), "BankLinkEnabled", "True", "ReceiveITEnabled", "True");
        }

        public void Logout(WebServiceSettings wss) { if (wss != null && wss.SessionID != null) sessions.Remove(wss.SessionID); }

        public int GetSecureAreaVersion(WebServiceSettings wss) { throw new NotSupportedException(); }

        public string GetHelpUrl(WebServiceSettings wss) { Check(wss); return wss.SiteURL + "/admin/help/"; }

        public bool IsBankLinkEnabled(WebServiceSettings wss) { throw new NotSupportedException(); }

        public bool IsReceiveITEnabled(WebServiceSettings wss) { throw new NotSupportedException(); }
        #endregion

        #region Areas and folders
        public DataSet GetWebSpaces(WebServiceSettings wss)
        {
            Check(wss);
            DataTable areas = new DataTable("webspace");
            areas.Columns.Add("id", typeof(int));
            areas.Columns.Add("web_space_name");
            areas.Columns.Add("fileCount", typeof(long));
            areas.Columns.Add("fileSize", typeof(double));
            areas.Columns.Add("logins", typeof(int));
            long siteBytes = 0;
            foreach (DataRow a in T("webspace").Rows)
            {
                DataRow[] files = Rows("file", "SecureAreaID = {0}", a["id"]);
                long bytes = files.Sum(f => (long)(int)f["FileSize"]);
                siteBytes += bytes;
                areas.Rows.Add(a["id"], a["web_space_name"], files.Length, bytes / 1024.0, a["logins"]);
            }
            DataTable site = new DataTable("sitedata");
            site.Columns.Add("DiskSpace", typeof(int));
            site.Columns.Add("sitefilessize", typeof(long));
            site.Rows.Add(DiskSpaceMB, siteBytes);
            DataTable folders = T("category").DefaultView.ToTable("category", false, "id", "catname", "SecureAreaID", "ParentCategoryID");
            return Wrap(areas, folders, site);
        }

        public int CreateWebSpace(WebServiceSettings wss, string webSpaceName)
        {
            Check(wss);
            int id = NewId();
            T("webspace").Rows.Add(id, webSpaceName, 0);
            foreach (DefaultFolderSummary f in defaultFolders) AddDefaultFolder(id, f, 0);
            return id;
        }

        void AddDefaultFolder(int areaId, DefaultFolderSummary folder, int parentId)
        {
            int id = CreateFolder(areaId, folder.FolderName, string.Empty, parentId);
            foreach (DefaultFolderSummary child in folder.ChildNodes ?? new DefaultFolderSummary[0]) AddDefaultFolder(areaId, child, id);
        }

        public bool RenameWebSpace(WebServiceSettings wss, int webSpaceID, string webSpaceName)
        {
            Check(wss);
            DataRow[] r = Rows("webspace", "id = {0}", webSpaceID);
            if (r.Length == 0) return false;
            r[0]["web_space_name"] = webSpaceName;
            return true;
        }

        public void DeleteWebSpace(WebServiceSettings wss, int webSpaceID)
        {
            Check(wss);
            foreach (DataRow r in Rows("file", "SecureAreaID = {0}", webSpaceID)) DeleteFileRow(r);
            foreach (string t in new[] { "webspace:id", "category:SecureAreaID", "member:areaid", "banklink:WebSpaceID" })
            {
                string[] p = t.Split(':');
                foreach (DataRow r in Rows(p[0], "{0} = {1}", p[1], webSpaceID)) r.Delete();
            }
            db.AcceptChanges();
        }

        public DataSet GetWebSpaceCategories(WebServiceSettings wss, int webSpaceID) { throw new NotSupportedException(); }

        int CreateFolder(int webSpaceID, string catName, string description, int parentId)
        {
            int id = NewId();
            T("category").Rows.Add(id, catName, description, webSpaceID, parentId);
            foreach (DataRow m in Rows("member", "areaid = {0}", webSpaceID)) T("permission").Rows.Add(m["userid"], id);
            return id;
        }

        public int CreateCategory(WebServiceSettings wss, int webSpaceID, string catName, string description, int parentId)
        {
            Check(wss);
            if (Rows("webspace", "id = {0}", webSpaceID).Length == 0) return 0;
            return CreateFolder(webSpaceID, catName, description, parentId);
        }

        public void UpdateWebSpaceCategory(WebServiceSettings wss, int webSpaceID, int categoryID, string catName, int parentId)
        {
            Check(wss);
            foreach (DataRow r in Rows("category", "id = {0} and SecureAreaID = {1}", categoryID, webSpaceID))
            {
                r["catname"] = catName;
                r["ParentCategoryID"] = parentId;
            }
        }

        public void DeleteWebSpaceCategory(WebServiceSettings wss, int webSpaceID, int categoryID)
        {
            Check(wss);
            foreach (DataRow child in Rows("category", "ParentCategoryID = {0}", categoryID)) DeleteWebSpaceCategory(wss, webSpaceID, (int)child["id"]);
            foreach (DataRow f in Rows("file", "CategoryID = {0}", categoryID)) DeleteFileRow(f);
            foreach (DataRow r in Rows("category", "id = {0} and SecureAreaID = {1}", categoryID, webSpaceID)) r.Delete();
            foreach (DataRow r in Rows("permission", "folderid = {0}", categoryID)) r.Delete();
            db.AcceptChanges();
        }

        public void SetDefaultFolders(WebServiceSettings wss, DefaultFolderSummary[] folders)
        {
            Check(wss);
            defaultFolders = folders ?? new DefaultFolderSummary[0];
        }

        public DefaultFolderSummary[] GetDefaultFolders(WebServiceSettings wss)
        {
            Check(wss);
            return defaultFolders;
        }

        public DataSet GetFolderPermissions(WebServiceSettings wss, int secureAreaId, int folderId)
        {
            Check(wss);
            DataTable t = new DataTable("permission");
            t.Columns.Add("UserID", typeof(int));
            t.Columns.Add("Name");
            t.Columns.Add("CanView", typeof(bool));
            foreach (DataRow m in Rows("member", "areaid = {0}", secureAreaId))
            {
                DataRow u = Rows("user", "id = {0}", m["userid"])[0];
                t.Rows.Add(u["id"], (u["firstname"] + " " + u["lastname"]).Trim(), Rows("permission", "userid = {0} and folderid = {1}", u["id"], folderId).Length > 0);
            }
            return Wrap(t);
        }

        public void SaveFolderPermissions(WebServiceSettings wss, int secureAreaId, int folderId, DataSet folderPermissions)
        {
            Check(wss);
            foreach (DataRow r in Rows("permission", "folderid = {0}", folderId)) r.Delete();
            db.AcceptChanges();
            foreach (DataRow r in folderPermissions.Tables[0].Rows)
            {
                if ((bool)r["CanView"]) T("permission").Rows.Add(r["UserID"], folderId);
            }
        }
        #endregion

        #region Users
        public DataSet GetAreaUsers(WebServiceSettings wss, int webSpaceID)
        {
            Check(wss);
            DataTable t = T("user").Clone();
            t.TableName = "user";
            t.Columns.Remove("password");
            t.Columns.Add("name");
            foreach (DataRow m in Rows("member", "areaid = {0}", webSpaceID))
            {
                DataRow u = Rows("user", "id = {0}", m["userid"])[0];
                t.Rows.Add(u["id"], u["firstname"], u["lastname"], u["email"], u["username"], (u["firstname"] + " " + u["lastname"]).Trim());
            }
            return Wrap(t);
        }

        public string CreateUser(WebServiceSettings wss, int webSpaceID, string userEmail, string userFirstName, string userLastName, string userName, string userPassword)
        {
            Check(wss);
            if (Rows("webspace", "id = {0}", webSpaceID).Length == 0) return "The secure area does not exist.";
            DataRow user = T("user").AsEnumerable().FirstOrDefault(u => string.Equals((string)u["email"], userEmail, StringComparison.OrdinalIgnoreCase));
            if (user == null)
            {
                if (T("user").AsEnumerable().Any(u => (string)u["username"] == userName)) return string.Format("The username \"{0}\" is already in use.", userName);
                user = T("user").Rows.Add(NewId(), userFirstName, userLastName, userEmail, userName, string.IsNullOrEmpty(userPassword) ? Guid.NewGuid().ToString("N").Substring(0, 8) : userPassword);
                T("userapp").Rows.Add(user["id"], 1);
            }
            else if (Rows("member", "userid = {0} and areaid = {1}", user["id"], webSpaceID).Length > 0)
            {
                return "The user is already a member of this secure area.";
            }
            T("member").Rows.Add(user["id"], webSpaceID);
            foreach (DataRow f in Rows("category", "SecureAreaID = {0}", webSpaceID)) T("permission").Rows.Add(user["id"], f["id"]);
            return string.Empty;
        }

        public string UpdateUser(WebServiceSettings wss, int webSpaceID, int userID, string userEmail, string userFirstName, string userLastName, string userName)
        {
            Check(wss);
            DataRow[] r = Rows("user", "id = {0}", userID);
            if (r.Length == 0) return "The user does not exist.";
            if (T("user").AsEnumerable().Any(u => (int)u["id"] != userID && (string)u["username"] == userName)) return string.Format("The username \"{0}\" is already in use.", userName);
            r[0].ItemArray = new object[] { userID, userFirstName, userLastName, userEmail, userName, r[0]["password"] };
            return string.Empty;
        }

        public bool UpdateUserPassword(WebServiceSettings wss, int webSpaceID, int userID, string userPassword)
        {
            Check(wss);
            DataRow[] r = Rows("user", "id = {0}", userID);
            if (r.Length == 0) return false;
            r[0]["password"] = userPassword;
            return true;
        }

        public string LoginAsSecureAreaUser(WebServiceSettings wss, int webSpaceID, int userID)
        {
            Check(wss);
            return string.Format("{0}/securearea/?area={1}&user={2}", wss.SiteURL, webSpaceID, userID);
        }

        public void DeleteWebSpaceUser(WebServiceSettings wss, int webSpaceID, int userID)
        {
            Check(wss);
            foreach (DataRow r in Rows("member", "userid = {0} and areaid = {1}", userID, webSpaceID)) r.Delete();
            foreach (DataRow f in Rows("category", "SecureAreaID = {0}", webSpaceID))
            {
                foreach (DataRow r in Rows("permission", "userid = {0} and folderid = {1}", userID, f["id"])) r.Delete();
            }
            db.AcceptChanges();
        }

        public XmlNode FindUserEmail(WebServiceSettings wss, string email)
        {
            Check(wss);
            DataRow u = T("user").AsEnumerable().FirstOrDefault(r => string.Equals((string)r["email"], email, StringComparison.OrdinalIgnoreCase));
            if (u == null) return Result("EmailFound", "False");
            return Result("EmailFound", "True", "UserName", (string)u["username"], "Password", (string)u["password"], "FirstName", (string)u["firstname"], "LastName", (string)u["lastname"]);
        }

        public DataSet FindEmail(WebServiceSettings wss, string emailportion)
        {
            Check(wss);
            DataTable t = new DataTable("User");
            t.Columns.Add("email");
            foreach (DataRow u in T("user").Rows)
            {
                if (((string)u["email"]).IndexOf(emailportion ?? string.Empty, StringComparison.OrdinalIgnoreCase) >= 0) t.Rows.Add(u["email"]);
            }
            return Wrap(t);
        }

        public DataSet GetSecureUserApplications(WebServiceSettings wss, int secUserId)
        {
            Check(wss);
            DataTable t = new DataTable("application");
            t.Columns.Add("AppID", typeof(int));
            t.Columns.Add("AppName");
            t.Columns.Add("IsMember", typeof(bool));
            foreach (DataRow a in T("application").Rows)
            {
                t.Rows.Add(a["AppID"], a["AppName"], Rows("userapp", "userid = {0} and AppID = {1}", secUserId, a["AppID"]).Length > 0);
            }
            return Wrap(t);
        }

        public void SaveSecureUserApplications(WebServiceSettings wss, int secUserId, DataSet userApps)
        {
            Check(wss);
            foreach (DataRow r in Rows("userapp", "userid = {0}", secUserId)) r.Delete();
            db.AcceptChanges();
            foreach (DataRow r in userApps.Tables[0].Rows)
            {
                if ((bool)r["IsMember"]) T("userapp").Rows.Add(secUserId, r["AppID"]);
            }
        }

        public AreaFolderPermissions[] GetUserPermissions(WebServiceSettings wss, int secUserId)
        {
            Check(wss);
            return Rows("member", "userid = {0}", secUserId).Select(m => new AreaFolderPermissions
            {
                AreaId = (int)m["areaid"],
                UserId = secUserId,
                PermittedFolders = Rows("category", "SecureAreaID = {0}", m["areaid"]).Select(f => (int)f["id"])
                    .Where(f => Rows("permission", "userid = {0} and folderid = {1}", secUserId, f).Length > 0).ToArray()
            }).ToArray();
        }

        public void SaveUserPermissions(WebServiceSettings wss, int secUserId, AreaFolderPermissions[] permissions)
        {
            Check(wss);
            foreach (AreaFolderPermissions p in permissions ?? new AreaFolderPermissions[0])
            {
                foreach (DataRow f in Rows("category", "SecureAreaID = {0}", p.AreaId))
                {
                    foreach (DataRow r in Rows("permission", "userid = {0} and folderid = {1}", secUserId, f["id"])) r.Delete();
                }
                db.AcceptChanges();
                foreach (int folder in p.PermittedFolders ?? new int[0]) T("permission").Rows.Add(secUserId, folder);
            }
        }
        #endregion

        #region Files
        DataTable FileTable(IEnumerable<DataRow> rows)
        {
            DataTable t = T("file").Clone();
            foreach (DataRow r in rows) t.ImportRow(r);
            t.Columns.Remove("Path");
            t.Columns.Remove("AdminRead");
            return t;
        }

        static WebSpaceFile ToFile(DataRow r)
        {
            return new WebSpaceFile
            {
                ID = (int)r["ID"], SecureAreaId = (int)r["SecureAreaID"], FolderID = (int)r["CategoryID"], Size = (int)r["FileSize"],
                Label = (string)r["FileLabel"], Title = (string)r["obName"], Description = (string)r["FileDescription"],
                DateCreated = (DateTime)r["DateCreated"], EnableFrom = (DateTime)r["EnableFrom"], EnableTo = (DateTime)r["EnableTo"],
                FolderPath = (string)r["location"]
            };
        }

        DataRow AddFile(int areaId, int folderId, string title, string description, string label, byte[] data, DateTime created, DateTime from, DateTime to)
        {
            int id = NewId();
            string path = string.Format("/securearea/{0}/{1}/{2}.{3}", areaId, folderId, id, label);
            contents[path] = data;
            return T("file").Rows.Add(id, areaId, folderId, data.Length, label, title, description ?? string.Empty, created, from, to, FolderPath(folderId), path, false);
        }

        void DeleteFileRow(DataRow r)
        {
            contents.Remove((string)r["Path"]);
            r.Delete();
        }

        public DataSet GetWebSpaceFiles(WebServiceSettings wss, int webSpaceID, int categoryID)
        {
            Check(wss);
            return Wrap(FileTable(Rows("file", "SecureAreaID = {0} and CategoryID = {1}", webSpaceID, categoryID)));
        }

        public DataSet GetExpiredFiles(WebServiceSettings wss)
        {
            Check(wss);
            return Wrap(FileTable(T("file").AsEnumerable().Where(r => (DateTime)r["EnableTo"] < DateTime.Now)));
        }

        public void ExtendFileExpiry(WebServiceSettings wss, int fileID, int days) { throw new NotSupportedException(); }

        public WebSpaceFile[] GetWebSpaceNewFiles(WebServiceSettings wss, int webSpaceID)
        {
            Check(wss);
            return Rows("file", "SecureAreaID = {0} and AdminRead = false", webSpaceID).Select(ToFile).ToArray();
        }

        public WebSpaceFile[] GetAllNewFiles(WebServiceSettings wss)
        {
            Check(wss);
            return Rows("file", "AdminRead = false").Select(ToFile).ToArray();
        }

        public void UpdateWebSpaceFile(WebServiceSettings wss, int fileID, string title, string description, DateTime validStartDate, DateTime validEndDate)
        {
            Check(wss);
            foreach (DataRow r in Rows("file", "ID = {0}", fileID))
            {
                r["obName"] = title;
                r["FileDescription"] = description ?? string.Empty;
                r["EnableFrom"] = validStartDate;
                r["EnableTo"] = validEndDate;
            }
        }

        public void DeleteWebSpaceFile(WebServiceSettings wss, int webSpaceID, int fileID)
        {
            Check(wss);
            foreach (DataRow r in Rows("file", "ID = {0} and SecureAreaID = {1}", fileID, webSpaceID)) DeleteFileRow(r);
            db.AcceptChanges();
        }

        public void SetFileReadAdmin(WebServiceSettings wss, int webSpaceID, int fileID, bool fileRead)
        {
            Check(wss);
            foreach (DataRow r in Rows("file", "ID = {0} and SecureAreaID = {1}", fileID, webSpaceID)) r["AdminRead"] = fileRead;
        }

        public void MoveWebSpaceFile(WebServiceSettings wss, int fileID, int categoryID) { throw new NotSupportedException(); }

        public void CopyFile(WebServiceSettings wss, WebSpaceFile[] filesToCopy, int destinationWebspaceId, int destinationFolderId)
        {
            Check(wss);
            foreach (WebSpaceFile f in filesToCopy)
            {
                DataRow[] r = Rows("file", "ID = {0}", f.ID);
                if (r.Length == 0) continue;
                AddFile(destinationWebspaceId, destinationFolderId, (string)r[0]["obName"], (string)r[0]["FileDescription"], (string)r[0]["FileLabel"],
                    contents[(string)r[0]["Path"]], DateTime.Now, (DateTime)r[0]["EnableFrom"], (DateTime)r[0]["EnableTo"]);
            }
        }

        /// <summary>Makes an area with a folder, as the site's own admin pages would.</summary>
        public int CreateSampleArea(string name, string folder)
        {
            int id = NewId();
            T("webspace").Rows.Add(id, name, 0);
            CreateFolder(id, folder, string.Empty, 0);
            return id;
        }

        /// <summary>Puts a file into a folder as a secure area user's upload would; it is shown until
        /// the date given, a year by default.</summary>
        public int AddUserFile(int areaId, int folderId, string title, string label, byte[] data, DateTime? enableTo = null)
        {
            return (int)AddFile(areaId, folderId, title, string.Empty, label, data, DateTime.Now, DateTime.Now.Date.AddDays(-7), enableTo ?? DateTime.Now.Date.AddYears(1))["ID"];
        }

        public XmlNode InitUpload(WebServiceSettings wss, string fileName, int webSpaceID, int categoryID, string userID)
        {
            Check(wss);
            if (Rows("category", "id = {0} and SecureAreaID = {1}", categoryID, webSpaceID).Length == 0) return Result("Status", "2");
            MemoryStream partial;
            if (uploads.TryGetValue(fileName, out partial) && partial.Length > 0)
            {
                return Result("Status", "1", "Bytes", partial.Length.ToString(), "Hash", Hash(partial.ToArray(), partial.Length));
            }
            uploads[fileName] = new MemoryStream();
            return Result("Status", "0");
        }

        public AppendChunkResponse AppendChunk(AppendChunkRequest request)
        {
            Check(request.wss);
            MemoryStream partial = uploads[request.fileName];
            partial.SetLength(request.offset);
            partial.Position = request.offset;
            partial.Write(request.buffer, 0, request.bytesRead);
            AppendedBytes += request.bytesRead;
            return new AppendChunkResponse();
        }

        public void AbortUpload(WebServiceSettings wss, string fileName, int webSpaceID, int categoryID, long bytes)
        {
            // The partial copy stays for InitUpload to offer a resume.
            Check(wss);
        }

        public void CommitUpload(WebServiceSettings wss, string fileName, int webSpaceID, int categoryID, string title, string description, DateTime dateCreated, DateTime validStartDate, DateTime validEndDate)
        {
            Check(wss);
            MemoryStream partial = uploads[fileName];
            uploads.Remove(fileName);
            AddFile(webSpaceID, categoryID, title, description, Path.GetExtension(fileName).TrimStart('.'), partial.ToArray(), dateCreated, validStartDate, validEndDate);
        }

        public void NotifyUploads(WebServiceSettings wss, int webSpaceID, string[] filePaths)
        {
            Check(wss);
            Notifications.AddRange(filePaths);
        }

        public string GetFileHash(WebServiceSettings wss, string fileName, bool fullPath)
        {
            Check(wss);
            byte[] data = fullPath ? contents[fileName] : uploads[fileName].ToArray();
            return Hash(data, data.Length);
        }

        public XmlNode InitDownload(WebServiceSettings wss, int fileID, int webSpaceID, long size, string hash, string userID)
        {
            Check(wss);
            DataRow[] r = Rows("file", "ID = {0} and SecureAreaID = {1}", fileID, webSpaceID);
            if (r.Length == 0) return Result("Status", "3");
            string path = (string)r[0]["Path"];
            byte[] data = contents[path];
            string status = size == 0 ? "0" : size <= data.Length && Hash(data, size) == hash ? "1" : "2";
            return Result("Status", status, "Bytes", data.Length.ToString(), "Path", path);
        }

        public DownloadChunkResponse DownloadChunk(DownloadChunkRequest request)
        {
            Check(request.wss);
            byte[] data = contents[request.filePath];
            int count = (int)Math.Max(0, Math.Min(request.bufferSize, data.Length - request.offset));
            byte[] chunk = new byte[count];
            Array.Copy(data, request.offset, chunk, 0, count);
            return new DownloadChunkResponse(chunk);
        }

        public void CommitDownload(WebServiceSettings wss, int fileID, int webSpaceID, string filePath)
        {
            Check(wss);
        }

        public void AbortDownload(WebServiceSettings wss, int fileID, int webSpaceID, string filePath, long bytes) { Check(wss); }
        #endregion

        #region Dashboards
        /// <summary>Records a secure area user's login, as the area's web pages do.</summary>
        public void RecordAreaLogin(int areaId, string user, DateTime when)
        {
            T("login").Rows.Add(areaId, user, when);
            foreach (DataRow a in Rows("webspace", "id = {0}", areaId)) a["logins"] = (int)a["logins"] + 1;
        }

        /// <summary>The newest rows first, with the columns the dashboards read: web_space_name is the
        /// row's area, VirtualPath the file's folder path, bkx the BankLink file name.</summary>
        DataTable Recent(string name, IEnumerable<DataRow> rows, string dateColumn, int rowCount, params string[] columns)
        {
            DataTable t = new DataTable(name);
            foreach (string c in columns)
            {
                t.Columns.Add(c, c == "id" ? typeof(int) : c == dateColumn ? typeof(DateTime) : typeof(string));
            }
            foreach (DataRow r in rows.OrderByDescending(r => (DateTime)r[dateColumn]).Take(rowCount))
            {
                t.Rows.Add(columns.Select(c => Column(r, c)).ToArray());
            }
            return t;
        }

        object Column(DataRow r, string column)
        {
            switch (column)
            {
                case "web_space_name":
                    return AreaName((int)r[r.Table.Columns.Contains("SecureAreaID") ? "SecureAreaID" : r.Table.Columns.Contains("WebSpaceID") ? "WebSpaceID" : "id"]);
                case "VirtualPath": return r["location"];
                case "bkx": return r["Filename"];
                default: return r[column];
            }
        }

        public DataSet GetRecentLogins(WebServiceSettings wss, int rowCount)
        {
            Check(wss);
            return Wrap(Recent("logins", T("login").AsEnumerable(), "LoginDateTime", rowCount, "id", "web_space_name", "xuser", "LoginDateTime"));
        }

        public DataSet GetAreaRecentLogins(WebServiceSettings wss, int areaId, int rowCount)
        {
            Check(wss);
            return Wrap(Recent("logins", Rows("login", "id = {0}", areaId), "LoginDateTime", rowCount, "id", "xuser", "LoginDateTime"));
        }

        public DataSet GetAreaRecentLoginsByDate(WebServiceSettings wss, int areaId)
        {
            Check(wss);
            DataTable t = new DataTable("loginfrequency");
            t.Columns.Add("logindate", typeof(DateTime));
            t.Columns.Add("logins", typeof(int));
            foreach (var g in Rows("login", "id = {0}", areaId).GroupBy(r => ((DateTime)r["LoginDateTime"]).Date)) t.Rows.Add(g.Key, g.Count());
            return Wrap(t);
        }

        public DataSet GetRecentFiles(WebServiceSettings wss, int rowCount)
        {
            Check(wss);
            return Wrap(Recent("files", T("file").AsEnumerable(), "DateCreated", rowCount, "web_space_name", "VirtualPath", "ObName", "DateCreated"));
        }

        public DataSet GetAreaRecentFiles(WebServiceSettings wss, int areaId, int rowCount)
        {
            Check(wss);
            return Wrap(Recent("files", Rows("file", "SecureAreaID = {0}", areaId), "DateCreated", rowCount, "VirtualPath", "ObName", "DateCreated"));
        }

        public DataSet GetRecentBankLink(WebServiceSettings wss, int rowCount)
        {
            Check(wss);
            return Wrap(Recent("banklink", T("banklink").AsEnumerable(), "DateCreated", rowCount, "web_space_name", "Client", "bkx"));
        }

        public DataSet GetAreaRecentBankLink(WebServiceSettings wss, int areaId, int rowCount)
        {
            Check(wss);
            return Wrap(Recent("banklink", Rows("banklink", "WebSpaceID = {0}", areaId), "DateCreated", rowCount, "Client", "bkx"));
        }

        public DataSet GetWebSpaceUsage(WebServiceSettings wss) { throw new NotSupportedException(); }
        public decimal GetWebSpaceDebtorBalance(WebServiceSettings wss, int webSpaceID) { throw new NotSupportedException(); }
        #endregion

        #region BankLink / CodeIT
        public bool UploadCodeIT(WebServiceSettings wss, CodeItInfo info, DataSet detail)
        {
            Check(wss);
            if (Rows("webspace", "id = {0}", info.WebSpaceID).Length == 0) return false;
            string file = info.Bkx;
            foreach (DataRow r in Rows("banklink", "WebSpaceID = {0} and Filename = '{1}'", info.WebSpaceID, file.Replace("'", "''"))) r.Delete();
            db.AcceptChanges();
            T("banklink").Rows.Add(info.WebSpaceID, file, info.ClientName, 0, "Online", DateTime.Now);
            DataSet data = detail.Copy();
            DataTable infoTable = data.Tables.Add("Info");
            foreach (string c in new[] { "FILE SEQUENCE", "CLIENT NAME", "CLIENT CODE", "START DATE", "END DATE" }) infoTable.Columns.Add(c);
            infoTable.Rows.Add(info.FileSequence, info.ClientName, info.ClientCode, info.StartDate, info.EndDate);
            if (data.Tables.Contains("Transactions")) data.Tables["Transactions"].TableName = "Tran";
            if (data.Tables.Contains("Transaction_Detail")) data.Tables["Transaction_Detail"].TableName = "TranDetail";
            bankLinkData[info.WebSpaceID + "/" + file] = data;
            return true;
        }

        DataTable BankLinkTable(IEnumerable<DataRow> rows)
        {
            DataTable t = T("banklink").Clone();
            t.Columns.Add("web_space_name");
            foreach (DataRow r in rows)
            {
                if ((int)r["Status"] == 2) continue;
                t.Rows.Add(r.ItemArray.Concat(new object[] { AreaName((int)r["WebSpaceID"]) }).ToArray());
            }
            return t;
        }

        public DataSet GetBanklinkFiles(WebServiceSettings wss)
        {
            Check(wss);
            return Wrap(BankLinkTable(T("banklink").AsEnumerable()));
        }

        public DataSet GetWebSpaceBanklinkFiles(WebServiceSettings wss, int webSpaceID)
        {
            Check(wss);
            return Wrap(BankLinkTable(Rows("banklink", "WebSpaceID = {0}", webSpaceID)));
        }

        public void SetBanklinkFileStatus(WebServiceSettings wss, int webSpaceID, string fileName, int status)
        {
            Check(wss);
            foreach (DataRow r in Rows("banklink", "WebSpaceID = {0} and Filename = '{1}'", webSpaceID, fileName.Replace("'", "''")))
            {
                r["Status"] = status;
                r["StatusText"] = new[] { "Online", "Returned", "Deleted", "Downloaded" }[status];
            }
        }

        public DataSet GetBankLinkData(WebServiceSettings wss, int webSpaceID, string fileName)
        {
            Check(wss);
            return bankLinkData[webSpaceID + "/" + fileName].Copy();
        }
        #endregion

        #region E-mail templates
        public DataSet GetSecureAreaEmailSettings(WebServiceSettings wss)
        {
            Check(wss);
            return Wrap(T("EmailSettings").Copy());
        }

        public bool UpdateSecureAreaEmailSettings(WebServiceSettings wss, DataSet updatedEmailSettings)
        {
            Check(wss);
            foreach (DataRow u in updatedEmailSettings.Tables[0].Rows)
            {
                DataRow[] r = Rows("EmailSettings", "ID = {0}", u["ID"]);
                if (r.Length == 0) return false;
                foreach (string c in new[] { "Subject", "Message", "Admin_Email", "EmailAction" }) r[0][c] = u[c];
            }
            return true;
        }

        public void SetContent(WebServiceSettings wss, string path, string content) { throw new NotSupportedException(); }
        public string GetContent(WebServiceSettings wss, string path) { throw new NotSupportedException(); }
        #endregion
    }
}
