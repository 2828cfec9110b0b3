namespace Obdeno.SCMClient.Data
{
	/// <summary>
	/// Outcome of a login.
	/// </summary>
	public enum LoginResultType
	{
		Login_Success = 0,       //user is logged in successfully
		Login_URL_Error = 1,     //url or network error
		Login_Login_Error = 2,   //login validation error
		Login_Version_Error = 3  //unsupported version
	}

	/// <summary>
	/// The server's /Status answer to InitUpload.
	/// </summary>
	public enum InitUploadStatus
	{
		newFile = 0,
		// Bytes and Hash of the partial copy on the server come with it.
		fileExists = 1,
		// The destination folder does not exist.
		invalidCategory = 2
	}

	/// <summary>
	/// The server's /Status answer to InitDownload.
	/// </summary>
	public enum InitDownloadStatus
	{
		newDownload = 0,
		// The local copy is a prefix of the server file and is continued.
		resumeDownload = 1,
		// The local copy differs from the server file.
		fileHasChanged = 2,
		invalidFile = 3
	}

	public enum SecureAreaTreeContextTypes
	{
		none,
		dashboard,
		securearea,
		users,
		codeit,
		unreadfiles,
		category,
		expiredfiles
	}

	public enum QueueTreeContextTypes
	{
		none,
		files,
		uploadfiles,
		uploadbanklink,
		banklink_all,
		banklink_downloaded,
		banklink_online,
		banklink_returned
	}

	public enum MainPageTabs
	{
		Areas,
		Queues,
		Content
	}

	/// <summary>
	/// Index of a tree node's icon in the view's image list.
	/// </summary>
	public enum TreeIcons
	{
		Folder,
		FolderNew,
		FolderDeleted,
		FolderDisabled,
		File,
		FileQueue,
		Chart,
		SecureArea,
		User,
		UserDS,
		Banklink,
		CodeITQueue,
		CodeIT_all,
		CodeIT_downloaded,
		CodeIT_online,
		CodeIT_returned
	}

	/// <summary>
	/// BankLink file status as the service stores it; the queue tree filters on these numbers.
	/// </summary>
	public enum BankLinkFileStatuses
	{
		Online = 0,
		Returned = 1,
		Deleted = 2,
		Downloaded = 3
	}

	public enum SyncTransferProgressState
	{
		Initialized,
		Connecting,
		Uploading,
		Downloading,
		Verifying,
		Notifying,
		UploadComplete,
		DownloadComplete,
		ReadyToOpen,
		Error
	}

	/// <summary>
	/// The page of the options dialog shown first.
	/// </summary>
	public enum OptionGroups
	{
		DefaultFolders,
		EmailNotifications
	}
}
