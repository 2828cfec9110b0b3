namespace VALNEVIK.KM.Lib.FileStore
{
    /// <summary>
    /// Summary description for IFileStore.
    /// </summary>
    public interface IDMFileStore
    {
        // Set administrator user profile
        void SetFileStoreAdminUser(string sUser, string sPassword);

        // To copy file from the corporate file store
        // sFileStoreNetworkSharedResource: File store network shared resource
        // sSourceRelativeLocation: File store internal structure, e.g. Right of the file store network object
        // sSourceFileName: only the file name without directory structure
        // sDestFilePath: full name of the output file, including directory, file name and extension
        bool CopyFileFromFileStore(
            string sFileStoreNetworkSharedResource,
            string sSourceRelativeLocation,
            string sSourceFileName,
            string sDestFilePath);

        // To copy file to the corporate file store
        // sSourceFilePath: full name of the local file, including directory, file name and extension
        // sFileStoreNetworkSharedResource: file store network shared resource
        // sDestRelativeLocation: File store internal structure, e.g. Right of the file store network object
        // sDestFileName: only the file name without directory structure
        bool CopyFileToFileStore(
            string sSourceFilePath,
            string sFileStoreNetworkSharedResource,
            string sDestRelativeLocation, 
            string sDestFileName);

        // To validate the existance of the corporate file store
        bool IsValidFileStore(string sFileStoreNetworkSharedResource);

        // To validate the credential and the existance of the corporate file store
        bool IsValidFileStore(string sFileStoreNetworkSharedResource, string sAdminUser, string sAdminPwd);
    }
}
