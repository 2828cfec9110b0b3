using System;
using System.IO;
using VALNEVIK.KM.Lib.Core;
using VALNEVIK.KM.Lib.Core.Util;

namespace VALNEVIK.KM.Lib.FileStore.LocalFileStore
{
    /// <summary>
    /// File store kept in a local directory.
    /// </summary>
    public class LocalFileStoreSystem : IDMFileStore
    {
        #region Implementation of IDMFileSystem

        /// <summary>
        /// Copies the file from file store server to the connecting DM client machine.
        /// </summary>
        /// <param name="sFileStoreDir">The file store network location.</param>
        /// <param name="sSourceRelativeLocation">The source relative location.</param>
        /// <param name="sSourceFileName">The source file name.</param>
        /// <param name="sDestFilePath">The destination file path.</param>
        /// <returns></returns>
        public bool CopyFileFromFileStore(string sFileStoreDir, string sSourceRelativeLocation, string sSourceFileName, string sDestFilePath)
        {
            // Uses a directory reached by plain file I/O. No credentials or network connection are
            // involved.
            bool bCopy = false;

            try
            {
                string sSourceFilePath = String.Format("{0}{1}{2}", DirUtil.MakeDirPath(sFileStoreDir), DirUtil.MakeDirPath(sSourceRelativeLocation), sSourceFileName);
                // If sDestFilePath has no directory part, this is empty and CreateDirectory
                // throws.
                string sDestDirPath = Path.GetDirectoryName(sDestFilePath);
                if(!Directory.Exists(sDestDirPath))
                {
                    Directory.CreateDirectory(sDestDirPath);
                }
                System.IO.File.Copy(sSourceFilePath, sDestFilePath, true);
                bCopy = true;
            }
            catch (Exception e)
            {
                ValnevikLog.Error("LocalFileStoreSystem.CopyFileFromFileStore Error = " + e.Message);
                // The method returns true or throws. Errors are logged first.
                throw e;
            }

            return bCopy;
        }

        /// <summary>
        /// Copies the file to file store.
        /// </summary>
        /// <param name="sSourceFilePath">Source Physical File</param>
        /// <param name="sFileStoreDir">The file store network location.</param>
        /// <param name="sDestRelativeLocation">The relative location in the server.</param>
        /// <param name="sDestFileName">Name of the destination file in the server.</param>
        /// <returns>True if successful copy, otherwise false.</returns>
        public bool CopyFileToFileStore(string sSourceFilePath, string sFileStoreDir, string sDestRelativeLocation, string sDestFileName)
        {
            bool bCopy = false;

            // A missing source is the only false result.
            if (!File.Exists(sSourceFilePath))
                return bCopy;

            try
            {
                string sDestDir = String.Format("{0}{1}", DirUtil.MakeDirPath(sFileStoreDir), DirUtil.MakeDirPath(sDestRelativeLocation));

                if (!Directory.Exists(sDestDir))
                {
                    Directory.CreateDirectory(sDestDir);
                }

                string sDestFilePath = sDestDir + sDestFileName;

                System.IO.File.Copy(sSourceFilePath, sDestFilePath, true);

                // Resets attributes so a read-only flag copied from the source does not block the
                // next overwrite.
                FileUtil.SetFileAttributeArchive( sDestFilePath);
                bCopy = true;
            }
            catch (Exception e)
            {
                ValnevikLog.Error("LocalFileStoreSystem.CopyFileToFileStore Error = " + e.Message);
                throw e;
            }

            return bCopy;
        }

        /// <summary>
        /// Determines whether specified file store directory is valid.
        /// </summary>
        /// <param name="sFileStoreDir">The file store directory.</param>
        /// <returns>
        /// Always <c>true</c>.
        /// </returns>
        public bool IsValidFileStore(string sFileStoreDir)
        {
            // No check is made. Every directory is reported valid.
            return true;
        }

        /// <summary>
        /// Determines whether [is valid file store] [the specified file store network shared resource].
        /// </summary>
        /// <param name="sFileStoreDir">The file store network shared resource.</param>
        /// <param name="user">Admin user name</param>
        /// <param name="pwd">Admin password</param>
        /// <returns>
        /// Always <c>true</c>.
        /// </returns>
        public bool IsValidFileStore(string sFileStoreDir, string user, string pwd)
        {
            return true;
        }
        /// <summary>
        /// Sets the file store admin user.
        /// </summary>
        /// <param name="sUser">The s user.</param>
        /// <param name="sPassword">The s password.</param>
        public void SetFileStoreAdminUser(string sUser, string sPassword)
        {
        
        }

        #endregion
    }
}
