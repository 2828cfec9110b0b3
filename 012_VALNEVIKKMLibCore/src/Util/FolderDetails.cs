/*
 * Holds the folder details that DirUtil.GetFolderInfo fills in: the fields are internal so that
 * code can set them, and the public properties are read-only.
 */
using System;


namespace VALNEVIK.KM.Lib.Core.Util
{
	
	public class FolderDetails
	{
		public FolderDetails()
		{
		}

		internal string _localPath = String.Empty;
		public string LocalPath
		{
			get { return _localPath;}
		}
    
		internal string _serverName = String.Empty;
		public string ServerName
		{
			get { return _serverName;}
		}
    
		/// <summary>
		/// These values are the access masks that GetFolderInfo matches against a share's
		/// GetAccessMask result.
		/// </summary>
		public enum Access
		{
			NoAccess	= 0x000000,
			Read		= 0x1200A9,
			Change		= 0x1301bf,
			Full		= 0x1F01FF,
		}
		internal Access _access;
		public Access AccessPermission
		{
			get { return _access;}
		}
    
		internal ulong _freeSpace;
		public ulong FreeSpace
		{
			get { return _freeSpace;}
		}
	}

}
