/*
 * Client side of the file service: every operation is forwarded unchanged to the channel that
 * ClientBase builds from the binding and address given to the constructor. Replies come back as
 * DataSets, XmlNodes, typed arrays or scalars, untouched by the proxy. The proxy keeps no state of
 * its own beyond that channel, so any order between calls, such as a transfer's Init, chunk,
 * Commit and Abort calls, is kept by its callers. Dispose ends the channel, aborting it instead of
 * closing it when it has faulted.
 */
namespace Obdeno.SCMClient.Data.SCMService {
    using System.ServiceModel;
    using System.ServiceModel.Channels;
    
    
    /// <summary>
    /// The SCM service client: each operation is sent over the channel of the binding and address
    /// given.
    /// </summary>
    public partial class SCMServiceProxy : ClientBase<ISCMService>, ISCMService {
        
        /// <summary>
        /// ClientBase opens the channel itself on the first operation call when Open was not called
        /// first.
        /// </summary>
        public SCMServiceProxy(Binding binding, EndpointAddress remoteAddress) : base(binding, remoteAddress) {
        }
        
        /// <summary>
        /// Closes the channel; a faulted one can only be aborted.
        /// </summary>
        public void Dispose() {
            // Close on a Faulted communication object throws instead of closing, so that state is
            // ended with Abort, which drops the channel without the closing handshake; a
            // communication failure during a call is what can leave the proxy Faulted.
            if (this.State == CommunicationState.Faulted) {
                this.Abort();
            }
            else {
                // Close shuts the channel down in order and can itself throw, for example on
                // timeout, and that exception reaches the caller of Dispose.
                this.Close();
            }
        }
        
        /// <summary>
        /// Apart from GetDateTimeUTC, Ping and the two chunk calls, every operation takes the
        /// WebServiceSettings as its first argument; the shown callers pass Globals.WSSettings.
        /// </summary>
        public decimal GetWebSpaceDebtorBalance(WebServiceSettings wss, int webSpaceID) { return Channel.GetWebSpaceDebtorBalance(wss, webSpaceID); }
        /// <summary>
        /// Expired files cover all areas at once; the file grid reads the first table of this
        /// DataSet row by row.
        /// </summary>
        public System.Data.DataSet GetExpiredFiles(WebServiceSettings wss) { return Channel.GetExpiredFiles(wss); }
        public void ExtendFileExpiry(WebServiceSettings wss, int fileID, int days) { Channel.ExtendFileExpiry(wss, fileID, days); }
        public string GetHelpUrl(WebServiceSettings wss) { return Channel.GetHelpUrl(wss); }
        /// <summary>
        /// GetDateTimeUTC and Ping are the only operations sent with no arguments at all.
        /// </summary>
        public System.DateTime GetDateTimeUTC() { return Channel.GetDateTimeUTC(); }
        public void Ping() { Channel.Ping(); }
        public void UpdateWebSpaceFile(WebServiceSettings wss, int fileID, string title, string description, System.DateTime validStartDate, System.DateTime validEndDate) { Channel.UpdateWebSpaceFile(wss, fileID, title, description, validStartDate, validEndDate); }
        public void DeleteWebSpaceFile(WebServiceSettings wss, int webSpaceID, int fileID) { Channel.DeleteWebSpaceFile(wss, webSpaceID, fileID); }
        public void SetFileReadAdmin(WebServiceSettings wss, int webSpaceID, int fileID, bool fileRead) { Channel.SetFileReadAdmin(wss, webSpaceID, fileID, fileRead); }
        public System.Data.DataSet GetWebSpaceUsage(WebServiceSettings wss) { return Channel.GetWebSpaceUsage(wss); }
        /// <summary>
        /// The rowCount arguments of the recent-activity calls pass through as given; the proxy
        /// sets no bound on them.
        /// </summary>
        public System.Data.DataSet GetRecentLogins(WebServiceSettings wss, int rowCount) { return Channel.GetRecentLogins(wss, rowCount); }
        public System.Data.DataSet GetRecentFiles(WebServiceSettings wss, int rowCount) { return Channel.GetRecentFiles(wss, rowCount); }
        public System.Data.DataSet GetRecentBankLink(WebServiceSettings wss, int rowCount) { return Channel.GetRecentBankLink(wss, rowCount); }
        public System.Data.DataSet GetAreaRecentLoginsByDate(WebServiceSettings wss, int areaId) { return Channel.GetAreaRecentLoginsByDate(wss, areaId); }
        public System.Data.DataSet GetAreaRecentLogins(WebServiceSettings wss, int areaId, int rowCount) { return Channel.GetAreaRecentLogins(wss, areaId, rowCount); }
        public System.Data.DataSet GetAreaRecentFiles(WebServiceSettings wss, int areaId, int rowCount) { return Channel.GetAreaRecentFiles(wss, areaId, rowCount); }
        public System.Data.DataSet GetAreaRecentBankLink(WebServiceSettings wss, int areaId, int rowCount) { return Channel.GetAreaRecentBankLink(wss, areaId, rowCount); }
        /// <summary>
        /// SetDefaultFolders and GetDefaultFolders exchange the whole DefaultFolderSummary array in
        /// a single call each way.
        /// </summary>
        public void SetDefaultFolders(WebServiceSettings wss, DefaultFolderSummary[] defaultFolders) { Channel.SetDefaultFolders(wss, defaultFolders); }
        public DefaultFolderSummary[] GetDefaultFolders(WebServiceSettings wss) { return Channel.GetDefaultFolders(wss); }
        public System.Data.DataSet GetSecureAreaEmailSettings(WebServiceSettings wss) { return Channel.GetSecureAreaEmailSettings(wss); }
        public bool UpdateSecureAreaEmailSettings(WebServiceSettings wss, System.Data.DataSet updatedEmailSettings) { return Channel.UpdateSecureAreaEmailSettings(wss, updatedEmailSettings); }
        public System.Data.DataSet GetAreaUsers(WebServiceSettings wss, int webSpaceID) { return Channel.GetAreaUsers(wss, webSpaceID); }
        public string CreateUser(WebServiceSettings wss, int webSpaceID, string userEmail, string userFirstName, string userLastName, string userName, string userPassword) { return Channel.CreateUser(wss, webSpaceID, userEmail, userFirstName, userLastName, userName, userPassword); }
        public string UpdateUser(WebServiceSettings wss, int webSpaceID, int userID, string userEmail, string userFirstName, string userLastName, string userName) { return Channel.UpdateUser(wss, webSpaceID, userID, userEmail, userFirstName, userLastName, userName); }
        public bool UpdateUserPassword(WebServiceSettings wss, int webSpaceID, int userID, string userPassword) { return Channel.UpdateUserPassword(wss, webSpaceID, userID, userPassword); }
        public string LoginAsSecureAreaUser(WebServiceSettings wss, int webSpaceID, int userID) { return Channel.LoginAsSecureAreaUser(wss, webSpaceID, userID); }
        public void DeleteWebSpaceUser(WebServiceSettings wss, int webSpaceID, int userID) { Channel.DeleteWebSpaceUser(wss, webSpaceID, userID); }
        /// <summary>
        /// FindUserEmail answers with an XmlNode, while FindEmail takes part of an address and
        /// answers with a DataSet.
        /// </summary>
        public System.Xml.XmlNode FindUserEmail(WebServiceSettings wss, string email) { return Channel.FindUserEmail(wss, email); }
        public System.Data.DataSet FindEmail(WebServiceSettings wss, string emailportion) { return Channel.FindEmail(wss, emailportion); }
        public System.Data.DataSet GetSecureUserApplications(WebServiceSettings wss, int secUserId) { return Channel.GetSecureUserApplications(wss, secUserId); }
        public void SaveSecureUserApplications(WebServiceSettings wss, int secUserId, System.Data.DataSet userApps) { Channel.SaveSecureUserApplications(wss, secUserId, userApps); }
        /// <summary>
        /// User permissions travel as an AreaFolderPermissions array both ways, while folder
        /// permissions below travel as a DataSet.
        /// </summary>
        public AreaFolderPermissions[] GetUserPermissions(WebServiceSettings wss, int secUserId) { return Channel.GetUserPermissions(wss, secUserId); }
        public void SaveUserPermissions(WebServiceSettings wss, int secUserId, AreaFolderPermissions[] permissions) { Channel.SaveUserPermissions(wss, secUserId, permissions); }
        public System.Data.DataSet GetFolderPermissions(WebServiceSettings wss, int secureAreaId, int folderId) { return Channel.GetFolderPermissions(wss, secureAreaId, folderId); }
        public void SaveFolderPermissions(WebServiceSettings wss, int secureAreaId, int folderId, System.Data.DataSet folderPermissions) { Channel.SaveFolderPermissions(wss, secureAreaId, folderId, folderPermissions); }
        /// <summary>
        /// Login answers with an XmlNode rather than a typed result, so reading its fields is left
        /// to the caller.
        /// </summary>
        public System.Xml.XmlNode Login(WebServiceSettings wss, string userName, string password) { return Channel.Login(wss, userName, password); }
        public void Logout(WebServiceSettings wss) { Channel.Logout(wss); }
        public int GetSecureAreaVersion(WebServiceSettings wss) { return Channel.GetSecureAreaVersion(wss); }
        /// <summary>
        /// The XmlNode reply carries an InitUploadStatus number in /Status, so an upload can begin
        /// from nothing or continue from the partial copy the server already has.
        /// </summary>
        public System.Xml.XmlNode InitUpload(WebServiceSettings wss, string fileName, int webSpaceID, int categoryID, string userID) { return Channel.InitUpload(wss, fileName, webSpaceID, categoryID, userID); }
        /// <summary>
        /// AppendChunk and DownloadChunk use message contracts: the request object carries the
        /// arguments and the response object the result, such as
        /// DownloadChunkResponse.DownloadChunkResult holding the chunk's bytes.
        /// </summary>
        public AppendChunkResponse AppendChunk(AppendChunkRequest request) { return Channel.AppendChunk(request); }
        /// <summary>
        /// CommitUpload identifies the file by the same fileName, webSpaceID and categoryID triple
        /// that InitUpload and AbortUpload take, adding title, description, creation date and
        /// validity window.
        /// </summary>
        public void CommitUpload(WebServiceSettings wss, string fileName, int webSpaceID, int categoryID, string title, string description, System.DateTime dateCreated, System.DateTime validStartDate, System.DateTime validEndDate) { Channel.CommitUpload(wss, fileName, webSpaceID, categoryID, title, description, dateCreated, validStartDate, validEndDate); }
        public void NotifyUploads(WebServiceSettings wss, int webSpaceID, string[] filePaths) { Channel.NotifyUploads(wss, webSpaceID, filePaths); }
        /// <summary>
        /// bytes is a long, so counts past Int32.MaxValue fit.
        /// </summary>
        public void AbortUpload(WebServiceSettings wss, string fileName, int webSpaceID, int categoryID, long bytes) { Channel.AbortUpload(wss, fileName, webSpaceID, categoryID, bytes); }
        /// <summary>
        /// InitDownload sends the size and hash of the local copy; the reply's /Status is an
        /// InitDownloadStatus that says whether to start over, continue after the local bytes, or
        /// treat the file as changed.
        /// </summary>
        public System.Xml.XmlNode InitDownload(WebServiceSettings wss, int fileID, int webSpaceID, long size, string hash, string userID) { return Channel.InitDownload(wss, fileID, webSpaceID, size, hash, userID); }
        public DownloadChunkResponse DownloadChunk(DownloadChunkRequest request) { return Channel.DownloadChunk(request); }
        /// <summary>
        /// CommitDownload and AbortDownload name the file by fileID, webSpaceID and the local
        /// filePath, and AbortDownload adds a byte count.
        /// </summary>
        public void CommitDownload(WebServiceSettings wss, int fileID, int webSpaceID, string filePath) { Channel.CommitDownload(wss, fileID, webSpaceID, filePath); }
        public void AbortDownload(WebServiceSettings wss, int fileID, int webSpaceID, string filePath, long bytes) { Channel.AbortDownload(wss, fileID, webSpaceID, filePath, bytes); }
        /// <summary>
        /// CopyFile takes WebSpaceFile objects, like those the file grid shows, and one destination
        /// area and folder for all of them.
        /// </summary>
        public void CopyFile(WebServiceSettings wss, WebSpaceFile[] filesToCopy, int destinationWebspaceId, int destinationFolderId) { Channel.CopyFile(wss, filesToCopy, destinationWebspaceId, destinationFolderId); }
        public string GetFileHash(WebServiceSettings wss, string fileName, bool fullPath) { return Channel.GetFileHash(wss, fileName, fullPath); }
        public void SetContent(WebServiceSettings wss, string path, string content) { Channel.SetContent(wss, path, content); }
        public string GetContent(WebServiceSettings wss, string path) { return Channel.GetContent(wss, path); }
        public bool IsBankLinkEnabled(WebServiceSettings wss) { return Channel.IsBankLinkEnabled(wss); }
        public bool IsReceiveITEnabled(WebServiceSettings wss) { return Channel.IsReceiveITEnabled(wss); }
        /// <summary>
        /// GetBankLinkData finds its data by area and file name, not by a file id.
        /// </summary>
        public System.Data.DataSet GetBankLinkData(WebServiceSettings wss, int webSpaceID, string fileName) { return Channel.GetBankLinkData(wss, webSpaceID, fileName); }
        public bool UploadCodeIT(WebServiceSettings wss, CodeItInfo info, System.Data.DataSet detail) { return Channel.UploadCodeIT(wss, info, detail); }
        public System.Data.DataSet GetBanklinkFiles(WebServiceSettings wss) { return Channel.GetBanklinkFiles(wss); }
        public System.Data.DataSet GetWebSpaceBanklinkFiles(WebServiceSettings wss, int webSpaceID) { return Channel.GetWebSpaceBanklinkFiles(wss, webSpaceID); }
        /// <summary>
        /// status is a plain int; the BankLinkFileStatuses values (Online 0, Returned 1, Deleted 2,
        /// Downloaded 3) are the numbers to send.
        /// </summary>
        public void SetBanklinkFileStatus(WebServiceSettings wss, int webSpaceID, string fileName, int status) { Channel.SetBanklinkFileStatus(wss, webSpaceID, fileName, status); }
        /// <summary>
        /// GetWebSpaces feeds WebSpaceCache, which reads its webspace, category and sitedata tables
        /// once and keeps them until Clear, so area and folder changes made by the calls below are
        /// not seen there until the cache is cleared.
        /// </summary>
        public System.Data.DataSet GetWebSpaces(WebServiceSettings wss) { return Channel.GetWebSpaces(wss); }
        /// <summary>
        /// CreateWebSpace returns the new area's id as an int.
        /// </summary>
        public int CreateWebSpace(WebServiceSettings wss, string webSpaceName) { return Channel.CreateWebSpace(wss, webSpaceName); }
        public bool RenameWebSpace(WebServiceSettings wss, int webSpaceID, string webSpaceName) { return Channel.RenameWebSpace(wss, webSpaceID, webSpaceName); }
        public void DeleteWebSpace(WebServiceSettings wss, int webSpaceID) { Channel.DeleteWebSpace(wss, webSpaceID); }
        public System.Data.DataSet GetWebSpaceCategories(WebServiceSettings wss, int webSpaceID) { return Channel.GetWebSpaceCategories(wss, webSpaceID); }
        /// <summary>
        /// WebSpaceCache builds folder trees by treating ParentCategoryID 0 as an area's top level,
        /// which is the parent numbering this call takes.
        /// </summary>
        public int CreateCategory(WebServiceSettings wss, int webSpaceID, string catName, string description, int parentId) { return Channel.CreateCategory(wss, webSpaceID, catName, description, parentId); }
        public void UpdateWebSpaceCategory(WebServiceSettings wss, int webSpaceID, int categoryID, string catName, int parentId) { Channel.UpdateWebSpaceCategory(wss, webSpaceID, categoryID, catName, parentId); }
        public void DeleteWebSpaceCategory(WebServiceSettings wss, int webSpaceID, int categoryID) { Channel.DeleteWebSpaceCategory(wss, webSpaceID, categoryID); }
        /// <summary>
        /// The "file" table of this DataSet is filtered again by SecureAreaFilesPresenter to the
        /// asked area and folder, while the two new-file calls below return typed WebSpaceFile
        /// arrays.
        /// </summary>
        public System.Data.DataSet GetWebSpaceFiles(WebServiceSettings wss, int webSpaceID, int categoryID) { return Channel.GetWebSpaceFiles(wss, webSpaceID, categoryID); }
        public WebSpaceFile[] GetWebSpaceNewFiles(WebServiceSettings wss, int webSpaceID) { return Channel.GetWebSpaceNewFiles(wss, webSpaceID); }
        public WebSpaceFile[] GetAllNewFiles(WebServiceSettings wss) { return Channel.GetAllNewFiles(wss); }
        /// <summary>
        /// MoveWebSpaceFile names only the file and the target folder, not an area.
        /// </summary>
        public void MoveWebSpaceFile(WebServiceSettings wss, int fileID, int categoryID) { Channel.MoveWebSpaceFile(wss, fileID, categoryID); }
    }
}
