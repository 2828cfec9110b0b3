using VALNEVIK.KM.Lib.Core.Util;
using VALNEVIK.KM.Lib.FileStore.FileSystem;

namespace VALNEVIK.KM.Lib.FileStore
{
    /// <summary>
    /// Process-wide singleton holding the one active file store. It is created lazily with no
    /// locking.
    /// </summary>
    public class FileStoreManager
    {
        // Key values.
        public const string TYPE_FS_Server = "FSServer";           // Central FS
        public const string TYPE_Local_File_Store = "LocalFileStore";
        public const string TYPE_FileSystem = "FileSystem";

        private bool _bInitialised = false;
        private FileStoreMode _eMode;
        private IDMFileStore _fileStore;
        private static FileStoreManager _fileStoreManager = null;
        private bool _bShowErrorMessageEnabled = true;

        /// <summary>
        /// The kind of file store in use.
        /// </summary>
        public enum FileStoreMode
        {
            Unknown = 0,            
            FileSystem = 1,             
            /// <summary>
            /// This mode creates a store whose members all throw.
            /// </summary>
            SharePoint = 2,         
            FileStoreServer = 3,    // Central FS
            LocalFileStore = 4
        }

        private FileStoreManager()
        {
            _bInitialised = false;
        }

        /// <summary>
        /// Get FileStoreManager instance.
        /// </summary>
        /// <returns></returns>
        public static FileStoreManager GetInstance()
        {
            if (_fileStoreManager == null)
                _fileStoreManager = new FileStoreManager();

            return _fileStoreManager;
        }
       
        /// <summary>
        /// Gets the mode of Current File Store.
        /// </summary>
        public FileStoreMode CurrentFileStoreMode
        {
            get { return _eMode; }
        }
        /// <summary>
        /// Gets the File store.
        /// </summary>
        public IDMFileStore FileStore
        {
            get { return _fileStore; }
        }        
        /// <summary>
        /// Gets or sets a value indicating whether [show error message enabled].
        /// </summary>
        /// <value>
        /// 	<c>true</c> if [show error message enabled]; otherwise, <c>false</c>.
        /// </value>
        public bool ShowErrorMessageEnabled
        {
            get { return _bShowErrorMessageEnabled; }
            set { _bShowErrorMessageEnabled = value; }
        }
        
        /// <summary>
        /// Initialize FileStoreManager instance.
        /// </summary>
        /// <param name="mode">The file store mode.</param>
        /// <param name="sDMAdmin">The admin user.</param>
        /// <param name="sDMAdminPwd">The admin password.</param>
        /// <param name="sFileStoreServer">The file store server.</param>
        /// <param name="nFSServerPort">The file store server port.</param>
        /// <param name="iMaxRetry">The maximum number of retries.</param>
        /// <returns></returns>
        public ErrorCollection Init(FileStoreMode mode, string sDMAdmin, string sDMAdminPwd, string sFileStoreServer, int nFSServerPort, int iMaxRetry)
        {
            ErrorCollection errs = new ErrorCollection();

            // Only the first call takes effect. Later calls are ignored until Uninitialise. The
            // returned collection is always empty.
            if (!_bInitialised)
            {
                _eMode = mode;

                // For Unknown or any value not listed, no store is created and the call at the
                // next step throws.
                switch (_eMode)
                {
                    case FileStoreMode.FileStoreServer:
                        _fileStore = new FileStoreServer.FileStoreClient();
                        ((FileStoreServer.FileStoreClient)_fileStore).SetFileStoreServer(sFileStoreServer, nFSServerPort, iMaxRetry);
                        break;
                    case FileStoreMode.LocalFileStore:
                        _fileStore = new LocalFileStore.LocalFileStoreSystem();
                        break;
                    case FileStoreMode.FileSystem:
                        _fileStore = new FileSystem.FSFileStore();
                        break;
                    case FileStoreMode.SharePoint:
                        _fileStore = new SharePoint.SharePointFileStore();
                        break;
                }

                // Admin credentials are ignored by LocalFileStoreSystem. SharePointFileStore
                // throws here, so _bInitialised stays false in that mode.
                _fileStore.SetFileStoreAdminUser(sDMAdmin, sDMAdminPwd);
                _bInitialised = true;
            }

            return errs;
        }

        /// <summary>
        /// Uninitialises this instance.
        /// </summary>
        public void Uninitialise()
        {
            // After this, FileStore returns null until Init runs again.
            _fileStore = null;
            _bInitialised = false;
        }
    
    }

}
