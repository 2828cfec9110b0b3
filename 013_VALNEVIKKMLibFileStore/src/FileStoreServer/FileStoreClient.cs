/*
 * Implements the file store interface by handing each transfer to a new FileStoreConnection, aimed
 * at the server host and port held in this instance's fields. Downloads build the store-side path,
 * create the local destination folder if it is missing, then make a single fetch. Uploads check
 * that the local file exists and build the destination path. They then retry while failing, up to
 * the static MaxRetry limit that every instance shares. Any exception inside either transfer is
 * logged and then rethrown.
 */
using System;
using System.IO;

using VALNEVIK.KM.Lib.FileStore;
using VALNEVIK.KM.Lib.Core;
using VALNEVIK.KM.Lib.Core.Util;
namespace VALNEVIK.KM.Lib.FileStore.FileStoreServer
{
    /// <summary>
    /// FileStoreClient
    /// </summary>
    public class FileStoreClient : IDMFileStore
    {
        private string _sFSServer = "fileserver.example";
        private int _nFSPortNum = 5001;
        /// <summary>
        /// Static, so setting it through any instance changes the retry limit for all of them;
        /// while unset it is 0, which allows only the first upload attempt.
        /// </summary>
        public static  int MaxRetry;

        #region IDMFileStore Methods

        /// <summary>
        /// CopyFileFromFileStore
        /// </summary>
        /// <param name="sFileStoreDir"></param>
        /// <param name="sSourceRelativeLocation"></param>
        /// <param name="sSourceFileName"></param>
        /// <param name="sDestFilePath"></param>
        /// <returns></returns>
        public bool CopyFileFromFileStore(string sFileStoreDir, string sSourceRelativeLocation, string sSourceFileName, string sDestFilePath)
        {
            bool bSuccess = false;

            try
            {
                // Joins the directory and the relative location, each passed through
                // DirUtil.MakeDirPath, then appends the file name with nothing inserted between
                // the parts.
                string strSourceFilePath = string.Format("{0}{1}{2}", 
                        DirUtil.MakeDirPath(sFileStoreDir),
                        DirUtil.MakeDirPath(sSourceRelativeLocation),
                        sSourceFileName);
                // always check destination file path
                string destinationFileDirectory = Path.GetDirectoryName(sDestFilePath);
                // The destination folder is created first so the connection has somewhere to write
                // the fetched file.
                if (!Directory.Exists(destinationFileDirectory))
                {
                    Directory.CreateDirectory(destinationFileDirectory);
                }

                FileStoreConnection COM_FStore = new FileStoreConnection();
                // Downloads make one attempt, and the result is whatever the connection reports.
                bSuccess = COM_FStore.GetFileFromFSServer(_sFSServer,
                                _nFSPortNum, strSourceFilePath, sDestFilePath);

            }
            catch (System.Exception ex)
            {
                ValnevikLog.Error("FileStoreClient.CopyFileFromFileStore Error = " + ex.Message);
                // Callers therefore get false only when the connection reports failure; any thrown
                // error reaches them after being logged.
                throw ex;
            }
            return bSuccess;
        } 
        /// <summary>
        /// CopyFileToFileStore
        /// </summary>
        /// <param name="sSourceFilePath"></param>
        /// <param name="sFileStoreDir"></param>
        /// <param name="sDestRelativeLocation"></param>
        /// <param name="sDestFileName"></param>
        /// <returns></returns>
        public bool CopyFileToFileStore(string sSourceFilePath, string sFileStoreDir, string sDestRelativeLocation, string sDestFileName)
        {
            bool bUploadSucceeded = false;

            // Check the source file exist
            if (!File.Exists(sSourceFilePath))
            {
                // Raised before the try block, so a missing local file is not written to the log
                // here.
                throw new Exception(string.Format(Lib.FileStore.Properties.Resources.Local_File_Not_Exist, sSourceFilePath));
            }

            try
            {
                string sFullDestPath = string.Format("{0}{1}",
                        DirUtil.MakeDirPath(sFileStoreDir),
                        DirUtil.MakeDirPath(sDestRelativeLocation));
                string sFullDestFilePath = sFullDestPath + sDestFileName;
                FileStoreConnection fsConnection = new FileStoreConnection();
                
                // Attempt 1
                int iCount = 1;
                // Passed by ref to every attempt, so after the loop it holds whatever the last
                // attempt left in it.
                string message = string.Empty;
                bUploadSucceeded = fsConnection.CopyFileToFSServer(_sFSServer,
                    _nFSPortNum, sSourceFilePath,
                    sFullDestFilePath, iCount++, ref message);

                // Attempt retry according to MaxRetry value            
                while (!bUploadSucceeded && (iCount <= MaxRetry))
                {                
                    bUploadSucceeded = fsConnection.CopyFileToFSServer(_sFSServer,
                        _nFSPortNum, sSourceFilePath,
                        sFullDestFilePath, iCount++, ref message);                
                }

                // If the last attempt failed, display the error message
                if (!bUploadSucceeded && FileStoreManager.GetInstance().ShowErrorMessageEnabled)
                {
                    // Shown only when every attempt failed and the manager's flag allows it; the
                    // false result is returned either way.
                    DMMessageBox.ShowErrorMessage(message);
                }               
            }
            catch (System.Exception ex)
            {
                ValnevikLog.Error("FileStoreClient.CopyFileToFileStore Error = " + ex.Message);
                throw ex;
            }

            return bUploadSucceeded;
        }

        /// <summary>
        /// IsFileStoreValid
        /// </summary>
        /// <param name="sFileStoreDir"></param>
        public bool IsValidFileStore(string sFileStoreDir)
        {
            return true;
        }
        public bool IsValidFileStore(string sFileStoreDir, string user, string pwd)
        {
            return true;
        }

        /// <summary>
        /// SetFileStoreAdminUser
        /// </summary>
        /// <param name="sUser"></param>
        /// <param name="sPassword"></param>
        public void SetFileStoreAdminUser(string sUser, string sPassword)
        {
        }

        #endregion


        #region
        /// <summary>
        /// SetFileStoreServer
        /// </summary>
        /// <param name="sServer"></param>
        /// <param name="PortNum"></param>
        public void SetFileStoreServer(string sServer, int PortNum)
        {
            // Changes only this instance's target and leaves the shared retry limit as it is.
            _sFSServer = sServer;
            _nFSPortNum = PortNum;
        }
        // Sets the server, port number and the maximum number of upload attempts
        public void SetFileStoreServer(string sServer, int PortNum, int iMaxRetry)
        {
            _sFSServer = sServer;
            _nFSPortNum = PortNum;
            // Also updates the static limit used by every FileStoreClient.
            MaxRetry   = iMaxRetry;
        }
        #endregion
        #region Constructors

        /// <summary>
        /// FileStoreClient
        /// </summary>
        public FileStoreClient()
        {
            
        }

        #endregion

    }
}
