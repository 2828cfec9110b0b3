/*
 * Answers questions about drives, folders and network shares on Windows, using WMI queries on
 * Win32_LogicalDisk and Win32_Share and the mpr WNetGetUniversalName call. The drive and share
 * helpers remove a trailing backslash or pull names out of the path, then quote those names with
 * EscapeWql before putting them in a query. ConvertUNCPath uses DriveToUnc to turn a mapped drive
 * root into its network name. GetFolderInfo fills a FolderDetails with the server, local path,
 * access and free space for a UNC or local folder. Most WMI-backed methods swallow exceptions and
 * return false or null.
 */
using System;
using System.Runtime.InteropServices;
using System.IO;
using System.Management;

namespace VALNEVIK.KM.Lib.Core.Util
{
	/// <summary>
	/// Helper routines for drives, directories and network shares.
	/// </summary>
	public class DirUtil
	{
		#region Disk drive type constant
		/// <summary>
		/// DriveType value 3 in Win32_LogicalDisk is a local fixed disk.
		/// </summary>
		private const int DRIVE_TYPE_LOCAL_DISK		= 3;
		private const int DRIVE_TYPE_NETWORK_DISK	= 4;
		#endregion

		#region Access method for file\directory

		#region function and declaration to get UNCPath
		protected const int UNIVERSAL_NAME_INFO_LEVEL = 0x00000001;
		protected const int NO_ERROR = 0;
		protected const int ERROR_MORE_DATA = 234;

		/// <summary>
		/// Two overloads of WNetGetUniversalName: the first fills a struct directly, and the second
		/// writes into an unmanaged buffer when the first reports the struct is too small.
		/// </summary>
		[DllImport("mpr", CharSet=CharSet.Auto)]
		protected static extern int WNetGetUniversalName(
			string lpLocalPath,
			int dwInfoLevel,
			ref UNIVERSAL_NAME_INFO lpBuffer,
			ref int lpBufferSize);

		[DllImport("mpr", CharSet=CharSet.Auto)]
		protected static extern int WNetGetUniversalName(
			string lpLocalPath,
			int dwInfoLevel,
			IntPtr lpBuffer,
			ref int lpBufferSize);

		#endregion

		#region structure to get UNCPath

		[StructLayout(LayoutKind.Sequential, CharSet=CharSet.Auto)]
		protected struct UNIVERSAL_NAME_INFO 
		{
			/// <summary>
			/// CharSet.Auto with LPTStr keeps the string marshalling matched to the entry point
			/// that gets picked.
			/// </summary>
			[MarshalAs(UnmanagedType.LPTStr)]public String lpUniversalName;
		}

		#endregion

		#endregion

		#region Path related

		public static string MakeDirPath(string sDirPath)
		{
			string sTemp = sDirPath;

            // A null input throws here; only a missing separator is appended, so "C:\dir\" is
            // returned unchanged.
            if (!sTemp.EndsWith(""+Path.DirectorySeparatorChar))
				sTemp += Path.DirectorySeparatorChar;

			return sTemp;
		}

		public static bool IsLocalDrive(string sDrive)
		{
			bool bLocalDrive = false;

			// Win32_LogicalDisk names have no trailing backslash, so "C:\" is cut to "C:" before
			// it is compared.
			if (sDrive.EndsWith("\\"))
				sDrive = sDrive.Substring(0, sDrive.Length - 1 );

			try 
			{
				string sQuery = String.Format("SELECT * From Win32_LogicalDisk where DriveType={0} and Name='{1}'", DRIVE_TYPE_LOCAL_DISK, EscapeWql(sDrive) );
				
				ManagementObjectSearcher oSearcher = 
					new ManagementObjectSearcher(sQuery);

				ManagementObjectCollection colDrives = oSearcher.Get();

				// Any matching row means the drive is a local disk; a failed query leaves the
				// result false.
				bLocalDrive = (colDrives.Count > 0 );
			}
			catch (Exception) 
			{
			}

			return bLocalDrive;
		}

		public static bool IsLocalDirectory(string sDir)
		{
			string rootPath = Path.GetPathRoot(sDir);

			return IsLocalDrive(rootPath);
		}
		
		public static ManagementObjectCollection GetLocalDrives()
		{
			ManagementObjectSearcher oSearcher = 
				new ManagementObjectSearcher(String.Format("SELECT * From Win32_LogicalDisk where DriveType={0}", DRIVE_TYPE_LOCAL_DISK ) );

			ManagementObjectCollection colDrives = oSearcher.Get();

			return colDrives;
		}

		public static ManagementObjectCollection GetLogicalDrives()
		{
			ManagementObjectSearcher oSearcher = 
				new ManagementObjectSearcher("SELECT * From Win32_LogicalDisk ");

			ManagementObjectCollection colDrives = oSearcher.Get();

			return colDrives;
		}


		public static ManagementObject GetDriveInfo(string sDrive )
		{
			ManagementObject oDisk = null;

			if (sDrive.EndsWith("\\"))
				sDrive = sDrive.Substring(0, sDrive.Length - 1 );

			try 
			{
				string sQuery = String.Format("SELECT * From Win32_LogicalDisk where Name='{0}'", EscapeWql(sDrive) );
				
				ManagementObjectSearcher oSearcher = 
					new ManagementObjectSearcher(sQuery);

				ManagementObjectCollection colDrives = oSearcher.Get();

				// Only the first matching disk is kept, and null is returned when none matches or
				// the query fails.
				foreach (ManagementObject oItem in colDrives) 
				{
					oDisk = oItem;
					break;
				}
			}
			catch (Exception) 
			{
			}

			return oDisk;
		}

		public static bool IsUNCPath(string sDirPath)
		{
			// The path must start with two backslashes and contain something after them.
			return sDirPath.StartsWith(@"\\") && sDirPath.Length > 2;
		}

		public static string ConvertUNCPath(string sDirPath)
		{
			string asDirPath = sDirPath.Trim();

			if (asDirPath != string.Empty)
			{
				string sDrive = Path.GetPathRoot(asDirPath);

				{//Replace the drive path with the network path
					// Only a three-character drive root such as "Z:\" is swapped; for "Z:\docs"
					// the result is the network name of "Z:\" followed by "docs".
					if (sDrive.Length == 3 && sDrive[1] == ':')
					{
                        string unc = DriveToUnc(sDrive);
						asDirPath = string.Format("{0}{1}", unc, asDirPath.Substring(3) );
					}
				}
			}

			return asDirPath;
		}

		protected static string DriveToUnc( string sDrive )
		{
			if (sDrive == null || sDrive.Length == 0) return string.Empty;

			int			mpr;
			UNIVERSAL_NAME_INFO  uniData;
			IntPtr		buffer;
			int			bufferSize = 0;

			uniData = new UNIVERSAL_NAME_INFO();
			bufferSize = Marshal.SizeOf(uniData);

			// The first call passes a struct-sized buffer; ERROR_MORE_DATA puts the needed size
			// into bufferSize.
			mpr = WNetGetUniversalName(sDrive, UNIVERSAL_NAME_INFO_LEVEL, ref uniData, ref bufferSize );

			if ( ERROR_MORE_DATA == mpr ) 
			{
				// The unmanaged buffer is freed in the finally block even if the retry or
				// marshalling throws.
				buffer = Marshal.AllocHGlobal(bufferSize);
				
				try 
				{
					mpr = WNetGetUniversalName(sDrive, UNIVERSAL_NAME_INFO_LEVEL, buffer, ref bufferSize );
					
					if ( NO_ERROR == mpr ) 
					{
						uniData = (UNIVERSAL_NAME_INFO) Marshal.PtrToStructure( buffer, typeof(UNIVERSAL_NAME_INFO));
					}
				} 
				finally 
				{
					Marshal.FreeHGlobal(buffer);
				}
			}

			// On any failure the drive text comes back unchanged, so callers always get a usable
			// path.
			switch (mpr )
			{
				case NO_ERROR:
					return uniData.lpUniversalName;
				default:
					return sDrive;
			} //End switch
		}

		public static FolderDetails GetFolderInfo(string folderPath)
		{
			string serverName = string.Empty;
			string sharedPath = string.Empty;
			int jj, kk; 
			string driveLetter= string.Empty;
			
			ManagementPath path = new ManagementPath();
			ManagementScope scope = null;
			ObjectQuery theQuery = null;
			ManagementObjectSearcher theSearcher = null;
			ManagementObjectCollection moReturn = null;
			FolderDetails folder = new FolderDetails();


			try 
			{
				// For "\\srv\docs\a": posFirst 0, jj 5, serverName "srv", kk 10, sharedPath
				// "docs".
				int posFirst = folderPath.IndexOf(@"\\");
				if (posFirst >= 0)
				{
					
					jj = folderPath.IndexOf(@"\",posFirst+2);
					serverName = folderPath.Substring(posFirst+2,jj-2);
					kk = folderPath.IndexOf(@"\",jj+1);
					// With no backslash after the share name, the share runs to the end of the
					// path.
					if (kk < 0 ) kk = folderPath.Length;
					sharedPath = folderPath.Substring(jj+1, kk - jj -1);
				}

				path.Server = serverName;
				// The scope targets the parsed server, or the local machine when serverName is
				// empty.
				path.NamespacePath = @"root\CIMV2";
				scope = new ManagementScope(path);
								
				if (serverName != string.Empty)
				{
					folder._serverName = serverName;
					theQuery = new ObjectQuery("SELECT * FROM win32_Share where Name ='"+EscapeWql(sharedPath)+"'");
					theSearcher = new ManagementObjectSearcher(scope, theQuery);
					moReturn = theSearcher.Get();
					
					//get path, name and access
					foreach (ManagementObject mo in moReturn)
					{
						if (mo["Name"].ToString().ToUpper() == sharedPath.ToUpper())
						{
							uint mask = (uint)mo.InvokeMethod("GetAccessMask", null);
							// These constants equal the FolderDetails.Access values; any other
							// mask leaves the access at its default.
							switch (mask)
							{
								case 1179817:
									folder._access = FolderDetails.Access.Read;
									break;
								case 1245631:
									folder._access = FolderDetails.Access.Change;
									break;
								case 2032127:
									folder._access = FolderDetails.Access.Full;
									break;
								case 0:
									folder._access = FolderDetails.Access.NoAccess;
									break;
							}
							
							folder._localPath = mo["Path"].ToString();
						}
						else
							return null;
					}
				}
				else
				{
					// A read-only folder gets Read whatever other attributes it has.
					if ((File.GetAttributes(folderPath) & FileAttributes.ReadOnly) == FileAttributes.ReadOnly)
					{
						folder._access = FolderDetails.Access.Read;
					}
					else
					{
						folder._access = FolderDetails.Access.Full;
					}
					
					folder._localPath = folderPath;
				}
				
				char theLetter = Path.VolumeSeparatorChar;
				jj = folder.LocalPath.IndexOf(theLetter);
				
				// The drive is the local path up to its first backslash, for example "C:" from
				// "C:\share".
				driveLetter = folder.LocalPath.Substring(0,folder.LocalPath.IndexOf(@"\"));
				theQuery = new ObjectQuery("SELECT * FROM Win32_LogicalDisk where Name = '"+EscapeWql(driveLetter)+"'");
				theSearcher = new ManagementObjectSearcher(scope, theQuery);
				moReturn = theSearcher.Get();
				
				foreach (ManagementObject mo in moReturn)
				{
					// If several disks match, the last one sets the free space.
					folder._freeSpace = (ulong)mo["FreeSpace"];
				}
				return folder;
			}
			catch (Exception) 
			{
				// Any failure in parsing, WMI or file attributes gives null instead of a partial
				// result.
				return null;
			}
		}

		private static string EscapeWql(string value)
		{
			// Backslashes are doubled before quotes are escaped so the backslash added before a
			// quote is not doubled again.
			return value.Replace("\\", "\\\\").Replace("'", "\\'");
		}

		#endregion
	}
}
