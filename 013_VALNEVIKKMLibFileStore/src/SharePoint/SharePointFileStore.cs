/*
 * Every member of this store throws an Exception with a not-implemented message, so no file
 * operation succeeds through it.
 */
using System;
using VALNEVIK.KM.Lib.Core;

namespace VALNEVIK.KM.Lib.FileStore.SharePoint
{
    public class SharePointFileStore : IDMFileStore
    {
        #region Implementation of IDMFileSystem

        public bool CopyFileFromFileStore(string sFileStoreNetworkSharedResource, string sSourceRelativeLocation, string sSourceFileName, string sDestFilePath)
        {
            throw new Exception("The method or operation is not implemented.");
        }

        public bool CopyFileToFileStore(string sSourceFilePath, string sFileStoreNetworkSharedResource, string sDestRelativeLocation, string sDestFileName)
        {
            throw new Exception("The method or operation is not implemented.");
        }

        /// <summary>
        /// FileStoreManager.Init calls this right after constructing the store, so SharePoint mode
        /// throws out of Init before the manager is marked initialised.
        /// </summary>
        public void SetFileStoreAdminUser(string sUser, string sPassword)
        {
            throw new Exception("The method or operation is not implemented.");
        }

        public bool IsValidFileStore(string sFileStoreNetworkSharedResource)
        {
            throw new Exception("The method or operation is not implemented.");
        }

        public bool IsValidFileStore(string sFileStoreNetworkSharedResource, string sAdminUser, string sAdminPwd)
        {
            throw new Exception("The method or operation is not implemented.");
        }

        #endregion
    }
}
