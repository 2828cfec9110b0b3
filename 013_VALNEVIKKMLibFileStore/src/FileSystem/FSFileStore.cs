using System;
using System.IO;
using VALNEVIK.KM.Lib.Core;
using VALNEVIK.KM.Lib.Core.Util;

namespace VALNEVIK.KM.Lib.FileStore.FileSystem
{
    /// <summary>
    /// Reaches a shared folder by opening a temporary connection with the stored admin credentials
    /// for each operation. It drops the connection again on both success and failure.
    /// </summary>
    public class FSFileStore : IDMFileStore
    {
        private string _sFileStoreAdminWindowsLogin = String.Empty;
        private string _sFileStoreAdminPassword = String.Empty;

        #region Implementation of IDMFileSystem

        public string FileStoreAdminWindowsLogin { get { return _sFileStoreAdminWindowsLogin; } }
        public string FileStoreAdminPassword { get { return _sFileStoreAdminPassword; } }

        /// <summary>
        /// Sets the file store admin user.
        /// </summary>
        /// <param name="sUser">The s user.</param>
        /// <param name="sPassword">The s password.</param>
        public void SetFileStoreAdminUser(string sUser, string sPassword)
        {
            _sFileStoreAdminWindowsLogin = sUser;
            _sFileStoreAdminPassword = sPassword;
        }

        /// <summary>
        /// Copies the file from file store server to the connecting DM client machine.
        /// </summary>
        /// <param name="sFileStoreNetworkSharedResource">The file store network location.</param>
        /// <param name="sSourceRelativeLocation">The source relative location.</param>
        /// <param name="sSourceFileName">The source file name.</param>
        /// <param name="sDestFilePath">The destination file path.</param>
        /// <returns></returns>
        public bool CopyFileFromFileStore(string sFileStoreNetworkSharedResource, string sSourceRelativeLocation, string sSourceFileName, string sDestFilePath)
        {
            bool bCopy = false;
            WNetConnection nc = new WNetConnection();

            try
            {
                // Any existing connection to the share is dropped first. Windows refuses a second
                // connection to the same server under different credentials. Errors are ignored
                // because there is usually no connection to drop.
                nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
            }
            catch (Exception){}

            int iRes = -1;
            bool bNetConnected = false;
            try
            {
                iRes = nc.ConnectToNetworkResources(sFileStoreNetworkSharedResource, FileStoreAdminWindowsLogin, FileStoreAdminPassword);
                // A return of 0 means success. Any other value is a Win32 error code.
                if (iRes == 0)
                {
                    bNetConnected = true;

                    // The source path is the share, then the relative folder, then the file name,
                    // with both folder parts passed through DirUtil.MakeDirPath.
                    string sSourceFileName_FilePath = String.Format("{0}{1}{2}", DirUtil.MakeDirPath(sFileStoreNetworkSharedResource), DirUtil.MakeDirPath(sSourceRelativeLocation), sSourceFileName);

                    // If sDestFilePath has no directory part, the result is empty and
                    // CreateDirectory throws.
                    string sDestDirPath = Path.GetDirectoryName(sDestFilePath);
                    if (!Directory.Exists(sDestDirPath))
                    {
                        Directory.CreateDirectory(sDestDirPath);
                    }
                    // The true argument overwrites an existing destination file.
                    System.IO.File.Copy(sSourceFileName_FilePath, sDestFilePath, true);
                    nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
                    bNetConnected = false;
                    bCopy = true;
                }
                else
                {
                    // Win32Exception turns the error code into the system's message text for the
                    // log and the user.
                    string sMsg = new System.ComponentModel.Win32Exception(iRes).Message;
                    string S = string.Format("Failed to connect to file store network path {0} by user {1}. ErrorCode = {2}\n{3}", sFileStoreNetworkSharedResource, FileStoreAdminWindowsLogin, iRes, sMsg);
                    throw new Exception(S);
                }
            }
            catch (Exception e)
            {
                // Disconnects only if the failure happened after connecting and before the normal
                // disconnect.
                if (bNetConnected)
                {
                    nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
                }
                ValnevikLog.Error("FSFileStore.CopyFileFromFileStore Error = " + e.Message);
                // The method returns true or throws. After the source check, no path returns
                // false.
                throw e;
            }

            return bCopy;
        }

        /// <summary>
        /// Copies the file to file store.
        /// </summary>
        /// <param name="sSourceFilePath">Source Physical File</param>
        /// <param name="sFileStoreNetworkSharedResource">The file store network location.</param>
        /// <param name="sDestRelativeLocation">The dest relative location.</param>
        /// <param name="sDestFileName">Name of the dest file.</param>
        /// <returns></returns>
        public bool CopyFileToFileStore(string sSourceFilePath, string sFileStoreNetworkSharedResource, string sDestRelativeLocation, string sDestFileName)
        {
            bool bCopy = false;

            // A missing source is the only false result. It is returned before any network
            // connection is made.
            if (!File.Exists(sSourceFilePath))
                return bCopy;

            WNetConnection nc = new WNetConnection();

            try
            {
                nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
            }
            catch (Exception){}

            int iRes = -1;
            bool bNetConnected = false;
            try
            {
                iRes = nc.ConnectToNetworkResources(sFileStoreNetworkSharedResource, FileStoreAdminWindowsLogin, FileStoreAdminPassword);
                if (iRes == 0)
                {
                    bNetConnected = true;

                    string sDestDir = String.Format("{0}{1}", DirUtil.MakeDirPath(sFileStoreNetworkSharedResource), DirUtil.MakeDirPath(sDestRelativeLocation));
                    if (!Directory.Exists(sDestDir))
                    {
                        Directory.CreateDirectory(sDestDir);
                    }

                    string sDestFilePath = sDestDir + sDestFileName;
                    // File.Copy with overwrite fails on a read-only destination, so the attribute
                    // is reset before copying.
                    if (File.Exists(sDestFilePath))
                    {
                        // Remove 'Read Only attribute' property (if any and can be removed!) as it is potentially set by the DM MSOffice Addin
                        FileUtil.SetFileAttributeArchive(sDestFilePath);                        
                    }

                    File.Copy(sSourceFilePath, sDestFilePath, true);

                    // OpenOffice 'may' set 'Read Only attribute'
                    FileUtil.SetFileAttributeArchive(sDestFilePath);

                    nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
                    bNetConnected = false;
                    bCopy = true;
                }
                else
                {
                    string sMsg = new System.ComponentModel.Win32Exception(iRes).Message;
                    string S = string.Format("Failed to connect to file store network path {0} by user {1}. ErrorCode = {2}\n{3}", sFileStoreNetworkSharedResource, FileStoreAdminWindowsLogin, iRes, sMsg);
                    throw new Exception(S);
                }
            }
            catch (Exception e)
            {
                if (bNetConnected)
                {
                    nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
                }
                ValnevikLog.Error("FSFileStore.CopyFileToFileStore Error = " + e.Message);
                throw e;
            }

            return bCopy;
        }

        /// <summary>
        /// Determines whether specified file store shared resource is valid.
        /// </summary>
        /// <param name="sFileStoreNetworkSharedResource">The file store network shared resource.</param>
        /// <returns>
        /// <c>true</c> if [is valid file store] [the specified file store network shared resource]; otherwise, <c>false</c>.
        /// </returns>
        public bool IsValidFileStore(string sFileStoreNetworkSharedResource)
        {
            return IsValidFileStore(sFileStoreNetworkSharedResource, FileStoreAdminWindowsLogin, FileStoreAdminPassword);
        }

        /// <summary>
        /// Determines whether [is valid file store] [the specified file store network shared resource].
        /// </summary>
        /// <param name="sFileStoreNetworkSharedResource">The file store network shared resource.</param>
        /// <param name="sAdminUser">Windows user with admin access to the shared folder i.e. network login.</param>
        /// <param name="sAdminPwd">The s admin PWD.</param>
        /// <returns>
        /// <c>true</c> if [is valid file store] [the specified file store network shared resource]; otherwise, <c>false</c>.
        /// </returns>
        public bool IsValidFileStore(string sFileStoreNetworkSharedResource, string sAdminUser, string sAdminPwd)
        {
            bool bValid = false;

            WNetConnection nc = new WNetConnection();

            try
            {
                nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
            }
            catch (Exception){}

            int iRes = -1;
            bool bNetConnected = false;
            try
            {
                iRes = nc.ConnectToNetworkResources(sFileStoreNetworkSharedResource, sAdminUser, sAdminPwd);
                if (iRes == 0)
                {
                    bNetConnected = true;
                    // Write access is tested by creating and deleting a file with a fixed name in
                    // the share root. An existing file with that name is deleted.
                    string sTestFileName = String.Format("{0}dmtest_123.txt", DirUtil.MakeDirPath(sFileStoreNetworkSharedResource));

                    // find physical file loc.
                    if (File.Exists(sTestFileName))
                    {
                        File.Delete(sTestFileName);
                    }

                    FileStream fs = File.Create(sTestFileName);
                    fs.Close();

                    if (File.Exists(sTestFileName))
                    {
                        File.Delete(sTestFileName);
                    }

                    nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
                    bNetConnected = false;
                    bValid = true;
                }
                else
                {
                    string sMsg = new System.ComponentModel.Win32Exception(iRes).Message;
                    throw new Exception(sMsg);
                }
            }
            catch (Exception e)
            {
                if (bNetConnected)
                {
                    nc.DisconnectFromNetworkResources(sFileStoreNetworkSharedResource);
                }
                string sErr = string.Format("Failed to access file store network path file store network path {0} by user '{1}'.Reason : {2}", sFileStoreNetworkSharedResource, sAdminUser, e.Message);
                ValnevikLog.Error("FSFileStore.IsValidFileStore Error = " + sErr + " Reason : " + e.Message);
                // Every failure, including a bad connection code, is rethrown as a single message
                // naming the share and the user. The method never returns false.
                throw new Exception(sErr);
            }

            return bValid;
        }

        #endregion
    }
}
